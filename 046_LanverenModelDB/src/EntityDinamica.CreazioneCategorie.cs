/*
 * Reads and creates the SQL Server tables behind user-defined categories and base tables. Category
 * tables are named from the P_ prefix plus the header's Descrizione, and base tables from the T_
 * prefix. The create methods validate and number the field definitions, then queue several
 * commands in one TnetSqlCommandCollection and run them with TnetSql.ExecuteTransaction: the
 * header insert, the field-row inserts, the CREATE TABLE script, and the rewritten group and
 * company rights. The read methods find the category header first and then query its physical
 * table. The progressive helpers compute the next number as MAX plus one.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
    public static partial class EntityDinamica
    {
        #region public
        /// <summary>
        /// Builds the lot-filtered query with the private five-argument GetValori. Returns an empty
        /// DataTable when no header has code icodiceCategoria, and returns null with the full
        /// exception text in errore when anything throws.
        /// </summary>
        public static DataTable GetCategoriaByCodiceLotto(int icodiceCategoria, int icodLotto, out string errore)
        {
            errore = string.Empty;
            try
            {
                // The header's Descrizione is the variable part of the physical table name, so
                // nothing can be queried until the header is found.
                TestataProspettiva recordTestataProspettiva = TestataProspettiva.GetByPk(icodiceCategoria);
                DataTable dtb = new DataTable();
                if (recordTestataProspettiva != null)
                {
                    List<StrutturaProspettive> listaStruttura = StrutturaProspettive.GetByCodice(icodiceCategoria);
                    if (errore.Equals(string.Empty))
                    {

                        // The lot code filters both the field ids, through AS_Lotti_Corpo, and the
                        // company codes, through AS_Lotti_Testata, as shown in
                        // GetSql_SelectWhereTabellaInnerLotti.
                        GetValori(ClsStrutture.Prefisso.P_.ToString(), recordTestataProspettiva.Descrizione, icodLotto, icodiceCategoria, out dtb);
                    }
                    else
                        dtb = null;
                }
                return dtb;
            }
            catch (Exception exe)
            {
                errore = exe.ToString();
                return null;
            }
        }
        //metodi legati ad Anagrafe Dinamica

        #region Utility
        /// <summary>
        /// Semplificazione metodo originale
        /// </summary>
        /// <param name="strPrefisso"></param>
        /// <param name="strNomeTabella"></param>
        /// <param name="icodLotto"></param>
        /// <param name="CodCategoria"></param>
        /// <param name="table"></param>
        private static void GetValori(string strPrefisso, string strNomeTabella, int icodLotto, int CodCategoria, out DataTable table)
        {
            // The empty table set first is replaced by the result of TnetSql.ExecuteReader.
            table = new DataTable();
            DataTable dtb = TnetSql.ExecuteReader(GetSql_SelectWhereTabellaInnerLotti(strPrefisso, strNomeTabella, icodLotto, CodCategoria));
            table = dtb;

        }

        /// <summary>
        /// Builds the category query text. For example, strPrefisso "P_", strNomeTabella "Clienti",
        /// icodLotto 5 and CodCategoria 7 give SELECT * FROM [P_Clienti] WHERE IdCampo IN (SELECT
        /// CodCampo FROM AS_Lotti_Corpo WHERE CodLotto=5 AND CodCategoria=7) and CodiceDitta in
        /// (SELECT CodiceDitta FROM AS_Lotti_Testata WHERE Codice=5).
        /// </summary>
        private static string GetSql_SelectWhereTabellaInnerLotti(string strPrefisso, string strNomeTabella, int icodLotto, int CodCategoria)
        {
            // The prefix and name are joined before escaping, so the whole table name sits inside
            // one pair of brackets.
            string sql = "SELECT * FROM    [" + EscapeNomeOggetto(strPrefisso +
                                                   strNomeTabella) + "]";
            // The lot and category codes are ints, so the concatenation writes only their decimal
            // digits into the text.
            sql += " WHERE IdCampo IN  ( SELECT CodCampo  FROM AS_Lotti_Corpo  WHERE CodLotto=" + icodLotto + " AND CodCategoria=" + CodCategoria + ") ";
            sql += " \tand CodiceDitta in (\tSELECT CodiceDitta  FROM AS_Lotti_Testata  WHERE Codice=" + icodLotto + ") ";
            return sql;
        }

        /// <summary>
        /// Prepares a name for use inside square brackets by doubling every closing bracket, so
        /// "a]b" becomes "a]]b". A null name becomes an empty string.
        /// </summary>
        private static string EscapeNomeOggetto(string nome)
        {
            return (nome ?? string.Empty).Replace("]", "]]");
        }
        #endregion

        /// <summary>
        /// Runs the same category query as GetCategoria with the count flag set to true, then reads
        /// the first cell as a number. Returns true only when that number is greater than zero, and
        /// returns false on any error, with errore holding the exception text.
        /// </summary>
        public static bool ControlloEsistenzaRecordInCategoria(bool bIsPaginato, int iTop, int iCodice, List<ClsFiltroGenerico> lstFiltro, string[] campiOrdinamento, string campiVisibili, string filtroAndOr, bool bVisibilitaEstesa, string login, int idCategoria, out string errore)
        {
            errore = string.Empty;
            try
            {
                // Errors from building ORDER BY land in errore. When errore is not empty, the
                // query is skipped below and the method returns false.
                string strOrdinamento = GetOrderByCategoria(campiOrdinamento, iCodice, campiVisibili, out errore);
                // A paged request always replaces iTop with Parametri.TopGriglia. A null
                // TopGriglia becomes 0.
                if (bIsPaginato)
                {
                    Parametri parametri = Parametri.GetByPk(0);
                    iTop = parametri.TopGriglia == null ? 0 : (int)parametri.TopGriglia;
                }
                else
                {
                    // Without paging, the caller's iTop is kept unless it is negative. For
                    // example, iTop -1 with TopGriglia 50 becomes 50, while iTop 20 stays 20.
                    if (iTop < 0)
                    {
                        Parametri parametri = Parametri.GetByPk(0);
                        iTop = parametri.TopGriglia == null ? 0 : (int)parametri.TopGriglia;
                    }
                }
                TestataProspettiva recordTestataProspettiva = TestataProspettiva.GetByPk(iCodice);
                DataTable dtb = new DataTable();
                if (recordTestataProspettiva != null)
                {
                    List<StrutturaProspettive> listaStruttura = StrutturaProspettive.GetByCodice(iCodice);
                    if (errore.Equals(string.Empty))
                    {
                        // Passes bCount true, and the result is read below as a single count cell.
                        GetValori(iTop, ClsStrutture.Prefisso.P_.ToString(), recordTestataProspettiva.Descrizione, lstFiltro, filtroAndOr, listaStruttura, strOrdinamento, campiVisibili, bVisibilitaEstesa, login, idCategoria, true, out dtb);
                    }
                    else
                        return false;
                }
                // If no header was found, dtb is still the empty table created above, so the
                // method returns false.
                if (dtb != null && dtb.Rows.Count > 0)
                {
                    int icount = 0;
                    // A cell such as "3" parses and returns true. "0", DBNull or any non-numeric
                    // text returns false.
                    if (int.TryParse(dtb.Rows[0][0].ToString(), out icount) && icount > 0)
                        return true;
                    else
                        return false;
                }
                else
                    return false;


            }
            catch (Exception exe)
            {
                errore = exe.ToString();
                return false;
            }
        }

        /// <summary>
        /// Convenience overload that asks for rows rather than a count, passing bCount false.
        /// </summary>
        public static DataTable GetCategoria(bool bIsPaginato, int iTop, int iCodice, List<ClsFiltroGenerico> lstFiltro, string[] campiOrdinamento, string campiVisibili, string filtroAndOr, bool bVisibilitaEstesa, string login, int idCategoria, out string errore)
        {
            return GetCategoria(bIsPaginato, iTop, iCodice, lstFiltro, campiOrdinamento, campiVisibili, filtroAndOr, bVisibilitaEstesa, login, idCategoria, false, out errore);
        }


        /// <summary>
        /// Resolves iTop and the ORDER BY clause, loads the header and its field structure, then
        /// lets GetValori fill the table. Returns null when ORDER BY building reported an error or
        /// an exception occurs, and an empty DataTable when no header matches iCodice.
        /// </summary>
        public static DataTable GetCategoria(bool bIsPaginato, int iTop, int iCodice, List<ClsFiltroGenerico> lstFiltro, string[] campiOrdinamento, string campiVisibili, string filtroAndOr, bool bVisibilitaEstesa, string login, int idCategoria, bool bCount, out string errore)
        {
            errore = string.Empty;
            try
            {
                string strOrdinamento = GetOrderByCategoria(campiOrdinamento, iCodice, campiVisibili, out errore);
                if (bIsPaginato)
                {
                    Parametri parametri = Parametri.GetByPk(0);
                    iTop = parametri.TopGriglia == null ? 0 : (int)parametri.TopGriglia;
                }
                else
                {
                    if (iTop < 0)
                    {
                        Parametri parametri = Parametri.GetByPk(0);
                        iTop = parametri.TopGriglia == null ? 0 : (int)parametri.TopGriglia;
                    }
                }
                TestataProspettiva recordTestataProspettiva = TestataProspettiva.GetByPk(iCodice);
                // This empty table is what callers receive when the header lookup finds nothing,
                // unlike the null returned on errors.
                DataTable dtb = new DataTable();
                if (recordTestataProspettiva != null)
                {
                    List<StrutturaProspettive> listaStruttura = StrutturaProspettive.GetByCodice(iCodice);
                    // errore here comes only from GetOrderByCategoria, so an ordering problem
                    // stops the query.
                    if (errore.Equals(string.Empty))
                    {
                        GetValori(iTop, ClsStrutture.Prefisso.P_.ToString(), recordTestataProspettiva.Descrizione, lstFiltro, filtroAndOr, listaStruttura, strOrdinamento, campiVisibili, bVisibilitaEstesa, login, idCategoria, bCount, out dtb);
                    }
                    else
                        dtb = null;
                }
                return dtb;
            }
            catch (Exception exe)
            {
                errore = exe.ToString();
                return null;
            }
        }
        #endregion

        #region Creazione categorie/tabelle

        /// <summary>
        /// Checks that the category code is free, then validates and numbers the field rows. It
        /// queues the header and field inserts, the CREATE TABLE script with its defaults, and the
        /// rewritten "C" group and company rights, and runs them all as one transaction. When
        /// Codice is null, or the field list is empty, no command is queued and the method returns
        /// true.
        /// </summary>
        public static bool CreaNuovaCategoriaOld(TestataProspettiva recordTestataProspettiva, List<StrutturaProspettive> lstStrutturaProspettiva,
                                                    List<DirittiGruppi> lstDirittiGruppi, List<DirittiDitta> lstDirittiDitta,
                                                    List<RegolaNomeFile> lstRegolaNomeFile, List<UtenteVisibilita> lstUtenteVisibilita,
                                                     out string errore, List<ParametriWatermark> lstParametriWatermark)
        {
            errore = string.Empty;
            bool bResult = true;
            try
            {
                // The comparison with null shows Codice is nullable. Only a non-null code is
                // looked up and created.
                if (recordTestataProspettiva.Codice != null)
                {
                    TestataProspettiva recordTestata = TestataProspettiva.GetByPk(recordTestataProspettiva.Codice);
                    if (recordTestata != null)
                    {
                        errore = "Categoria esistente.";
                        bResult = false;
                    }
                    else
                    {
                        recordTestata = recordTestataProspettiva;
                        // Opens the CREATE TABLE text. Column definitions, the key constraint and
                        // the closing parenthesis are appended further down.
                        string sql = " CREATE TABLE [" + EscapeNomeOggetto(ClsStrutture.Prefisso.P_.ToString() + recordTestataProspettiva.Descrizione) + " ](";
                        string sqlcampi = string.Empty;
                        string sqlfinesql = string.Empty;
                        string sqlDefault = string.Empty;
                        string sqlchiave = string.Empty;
                        // Numbering and default filling happen only when at least one field row is
                        // supplied.
                        if (lstStrutturaProspettiva.Count() > 0)
                        {

                            // ValidaCorpoCategoria fills CodScheda, NumCampo, Posizione and empty
                            // defaults in place. It must run before the inserts below are built,
                            // so the inserted rows carry those values.
                            if (ValidaCorpoCategoria(lstStrutturaProspettiva, recordTestataProspettiva.Codice, out errore))
                            {
                                // All commands are gathered here so that the metadata rows, the
                                // physical table and the rights are written together in
                                // ExecuteTransaction.
                                TnetSqlCommandCollection trans = new TnetSqlCommandCollection();
                                SqlCommand ins = recordTestata.GetInsertCommand();
                                trans.AddCommand(ins);
                                for (int i = 0; i < lstStrutturaProspettiva.Count; i++)
                                {
                                    SqlCommand ins1 = lstStrutturaProspettiva[i].GetInsertCommand();
                                    trans.AddCommand(ins1);
                                }
                                Tipo tipo;
                                foreach (StrutturaProspettive istr in lstStrutturaProspettiva)
                                {
                                    // Each column becomes a bracketed name followed by the text
                                    // from CostruisciTipo and CostruisciObbligatorio, then a
                                    // comma.
                                    sqlcampi = sqlcampi + "[" + EscapeNomeOggetto(istr.Nome) + "]" + CostruisciTipo(istr.Tipo, istr.Lunghezza) + CostruisciObbligatorio(istr.Obbligatorio) + ",";
                                    // Only a ChiavePrimaria value of exactly "S" marks a key
                                    // column. Key columns are listed in field order, for example
                                    // "[A] ASC,[B] ASC,".
                                    if (istr.ChiavePrimaria.Equals("S"))
                                        sqlchiave = sqlchiave + "[" + EscapeNomeOggetto(istr.Nome) + "] ASC,";
                                    // After validation, ValDefault is filled for every row, so
                                    // each column gets an ALTER TABLE ... ADD DEFAULT appended
                                    // after the CREATE TABLE text.
                                    if (istr.ValDefault != null)
                                    {
                                        tipo = Tipo.GetTipoGenericByLettera(istr.Tipo);
                                        sqlfinesql = sqlfinesql + " ALTER TABLE [" + EscapeNomeOggetto(ClsStrutture.Prefisso.P_.ToString() + recordTestataProspettiva.Descrizione) + "] ADD DEFAULT ( " + tipo.GetFormatoParametroByOperatore(istr.ValDefault) + ") FOR [" + EscapeNomeOggetto(istr.Nome) + "]";
                                    }
                                }

                                // The trailing comma is trimmed off the key list. When no field is
                                // marked "S", a message is added to errore instead and no
                                // constraint is written.
                                if (sqlchiave != string.Empty)
                                {
                                    sqlchiave = sqlchiave.TrimEnd(',');
                                    // Names the clustered key PK_ followed by the prefixed table
                                    // name. For example, table P_Clienti with key fields A and B
                                    // gives CONSTRAINT [PK_P_Clienti] PRIMARY KEY CLUSTERED ([A]
                                    // ASC,[B] ASC) ON [PRIMARY].
                                    sqlDefault = "CONSTRAINT [" + EscapeNomeOggetto("PK_" + ClsStrutture.Prefisso.P_.ToString() + recordTestataProspettiva.Descrizione) + "] PRIMARY KEY CLUSTERED (" + Environment.NewLine + sqlchiave +
                                                  ") ON [PRIMARY]";
                                }
                                else
                                    errore = errore + "Lo script per la costruzione della chiave è vuoto";

                                // The final text is: CREATE TABLE with its columns and key, the
                                // closing parenthesis, and then every ADD DEFAULT statement. All
                                // of it goes into a single command.
                                sql = sql + sqlcampi + sqlDefault + ")" + sqlfinesql;
                                SqlCommand cr = new SqlCommand(sql);
                                trans.AddCommand(cr);

                                // Rights rows left with Codice 0 are given the new category code
                                // before they are checked.
                                for (int i = 0; i < lstDirittiGruppi.Count; i++)
                                {
                                    if (lstDirittiGruppi[i].Codice == 0)
                                        lstDirittiGruppi[i].Codice = recordTestataProspettiva.Codice;
                                }
                                // Each group must exist in Gruppi_Anagrafe, and each row must
                                // carry this category's code and type "C". Every failure appends a
                                // message to errore and clears bResult.
                                foreach (DirittiGruppi dir in lstDirittiGruppi)
                                {
                                    if (Gruppi_Anagrafe.GetByPk(dir.CodGruppo) == null)
                                    {
                                        errore = errore + Environment.NewLine + "Gruppo non trovato";
                                        bResult = false;
                                    }
                                    else if (dir.Codice != recordTestataProspettiva.Codice || dir.Tipo != "C")
                                    {
                                        errore = errore + " Codice e/o Tipo non sono uniformi in tutte le righe. " + Environment.NewLine;
                                        bResult = false;
                                    }
                                }
                                // Group rights are rewritten only when every group row passed the
                                // checks above.
                                if (bResult)
                                {
                                    // Existing "C" group rights for this code are queued for
                                    // deletion before the new rows are queued for insertion, so
                                    // the stored set ends up equal to the supplied list.
                                    if (recordTestataProspettiva.Codice != 0)
                                    {
                                        DirittiGruppi_Collection dtb = DirittiGruppi.GetByTipoCodice("C", recordTestataProspettiva.Codice);
                                        if (dtb != null)
                                        {
                                            foreach (DirittiGruppi dig in dtb)
                                            {
                                                trans.AddCommand(dig.GetDeleteCommand());

                                            }
                                        }
                                        // Inserts use new DirittiGruppi objects that carry only
                                        // CodGruppo, Codice, CopiaFile, Lettura, Scrittura and
                                        // Tipo from the supplied rows.
                                        foreach (DirittiGruppi dg in lstDirittiGruppi)
                                        {
                                            DirittiGruppi dis = new DirittiGruppi();
                                            dis.CodGruppo = dg.CodGruppo;
                                            dis.Codice = dg.Codice;
                                            dis.CopiaFile = dg.CopiaFile;
                                            dis.Lettura = dg.Lettura;
                                            dis.Scrittura = dg.Scrittura;
                                            dis.Tipo = dg.Tipo;
                                            trans.AddCommand(dis.GetInsertCommand());

                                        }
                                    }
                                }


                                // Company rights get the same code filling and checks as the group
                                // rights, against Ditte and type "C".
                                for (int i = 0; i < lstDirittiDitta.Count; i++)
                                {
                                    if (lstDirittiDitta[i].Codice == 0)
                                        lstDirittiDitta[i].Codice = recordTestataProspettiva.Codice;
                                }
                                // Failures add to errore and clear bResult. The rewrite below is
                                // not gated by bResult.
                                foreach (DirittiDitta dir in lstDirittiDitta)
                                {

                                    if (Ditte.GetByPk(dir.Ditta) == null)
                                    {
                                        errore = errore + Environment.NewLine + "Ditta non trovata";
                                        bResult = false;
                                    }
                                    else if (dir.Codice != recordTestataProspettiva.Codice || dir.Tipo != "C")
                                    {
                                        errore = errore + " Codice e/o Tipo non sono uniformi in tutte le righe. " + Environment.NewLine;
                                        bResult = false;
                                    }
                                }
                                // The existing "C" company rights are deleted and then replaced
                                // with copies that carry Ditta, Codice, Lettura, Scrittura and
                                // Tipo.
                                if (recordTestataProspettiva.Codice != 0)
                                {


                                    DirittiDitta_Collection ddi = DirittiDitta.GetByTipoCodice("C", recordTestataProspettiva.Codice);
                                    if (ddi != null)
                                    {

                                        foreach (DirittiDitta did in ddi)
                                        {

                                            trans.AddCommand(did.GetDeleteCommand());
                                        }
                                    }
                                    foreach (DirittiDitta dg in lstDirittiDitta)
                                    {
                                        DirittiDitta ddi1 = new DirittiDitta();
                                        ddi1.Ditta = dg.Ditta;
                                        ddi1.Codice = dg.Codice;
                                        ddi1.Lettura = dg.Lettura;
                                        ddi1.Scrittura = dg.Scrittura;
                                        ddi1.Tipo = dg.Tipo;
                                        trans.AddCommand(ddi1.GetInsertCommand());
                                    }
                                }
                                // Every queued command runs in one transaction. An exception from
                                // here is caught below, and errore then holds only the exception
                                // message.
                                TnetSql.ExecuteTransaction(trans);
                                bResult = true;
                            }
                            else
                                bResult = false;
                        }
                    }
                }
            }
            catch (Exception exe)
            {
                errore = exe.Message;
                bResult = false;
            }
            return bResult;
        }

        #region creazione chiavi
        /// <summary>
        /// Only builds the text of an ALTER TABLE ... ADD CONSTRAINT PK_ statement; nothing is
        /// executed here. The table name is escaped, but listaCampi is inserted exactly as given,
        /// so the caller supplies the full column list, for example "[A] ASC,[B] ASC".
        /// </summary>
        public static string InserisciChiavePrimaria(string NomeTabella, string listaCampi, out string errore)
        {
            string script = string.Empty;
            errore = string.Empty;

            try
            {
                // For NomeTabella "T_Art" and listaCampi "[Id]", this gives ALTER TABLE
                // [dbo].[T_Art] ADD CONSTRAINT [PK_T_Art] PRIMARY KEY CLUSTERED ([Id]).
                script = "ALTER TABLE [dbo].[" + EscapeNomeOggetto(NomeTabella) + "] ADD CONSTRAINT [" + EscapeNomeOggetto("PK_" + NomeTabella) + "] PRIMARY KEY CLUSTERED (" + listaCampi + ")";

                return script;
            }
            catch (Exception exe)
            {
                errore = "Si è verificata la seguente eccezione nel momento della creazione della chiave primaria: " + exe.Message;
                return script;
            }
        }

        # region crea Tabella Base
        /// <summary>
        /// Metodo che costruisce lo script di creazione della tabella base
        /// </summary>
        /// <param name="recordTestataTabella"></param>
        /// <param name="lstCampiTabella"></param>
        /// <returns></returns>
        public static SqlCommand CreaScriptNuovaTabellaBase(Tabelle recordTestataTabella, List<CampiTabella> lstCampiTabella)
        {
            // Builds the CREATE TABLE command for a base table named from the T_ prefix and
            // Descrizione. The command is returned without being executed; CreaNuovaTabellaBase
            // adds it to its transaction.
            string sql = " CREATE TABLE [" + EscapeNomeOggetto(ClsStrutture.Prefisso.T_.ToString() + recordTestataTabella.Descrizione) + " ](";
            string sqlcampi = string.Empty;
            string sqlchiave = string.Empty;
            string sqlDefault = string.Empty;
            foreach (CampiTabella itab in lstCampiTabella)
            {
                // The column text also includes CostruisciAutoincrement, which returns an empty
                // string for every input.
                sqlcampi = sqlcampi + "[" + EscapeNomeOggetto(itab.Nome) + "]" + CostruisciTipo(itab.Tipo, itab.Lunghezza) + CostruisciAutoincrement(itab.Autoincrementante) + CostruisciObbligatorio(itab.Obbligatorio) + ",";
                // The first key field opens the CONSTRAINT clause, and each later key field is
                // appended to it, all in field order.
                if (itab.ChiavePrimaria.Equals("S"))
                {
                    if (sqlchiave.Equals(string.Empty))
                    {
                        sqlchiave = "CONSTRAINT [" + EscapeNomeOggetto("PK_" + ClsStrutture.Prefisso.T_.ToString() + recordTestataTabella.Descrizione) + "] PRIMARY KEY CLUSTERED ([" + EscapeNomeOggetto(itab.Nome) + "] ASC,";
                    }
                    else
                    {
                        sqlchiave = sqlchiave + "[" + EscapeNomeOggetto(itab.Nome) + "] ASC,";
                    }
                }

                // Defaults are written only for non-key fields, marked "N", that have a non-empty
                // ValDefault. Each one becomes a separately named constraint appended after the
                // table definition.
                if (itab.ChiavePrimaria.Equals("N") && itab.ValDefault != null && !itab.ValDefault.Equals(string.Empty))
                {
                    Random r = new Random();
                    r.Next();
                    Tipo tipo = Tipo.GetTipoGenericByLettera(itab.Tipo);
                    // The constraint name is DF_ + the T_ table name + "_" + the field name + a
                    // non-negative number from Random.Next. For example, table T_Art, field Nota
                    // and number 123 give DF_T_Art_Nota123.
                    sqlDefault = sqlDefault + " ALTER TABLE [" + EscapeNomeOggetto(ClsStrutture.Prefisso.T_.ToString() + recordTestataTabella.Descrizione) + "] ADD CONSTRAINT [" + EscapeNomeOggetto("DF_" + ClsStrutture.Prefisso.T_.ToString() + recordTestataTabella.Descrizione + "_" + itab.Nome + r.Next().ToString()) + "]DEFAULT ( " + tipo.GetFormatoParametroByOperatore(itab.ValDefault) + ") FOR [" + EscapeNomeOggetto(itab.Nome) + "]";
                }
            }
            // The closing text ") ON [PRIMARY] )" ends both the key column list and the CREATE
            // TABLE column list, and is added only when at least one key field exists.
            if (!sqlchiave.Equals(string.Empty))
            {
                sqlchiave = sqlchiave.TrimEnd(',');
                sqlchiave = sqlchiave + ") ON [PRIMARY] )";
            }
            // The order is: CREATE TABLE and columns, then the key clause with the closing
            // parentheses, then the ALTER TABLE default statements, all in one command text.
            sql = sql + sqlcampi + sqlchiave + sqlDefault;
            SqlCommand cr = new SqlCommand(sql);
            return cr;
        }

        #endregion

        #endregion

        #region crea Cartella
        /// <summary>
        /// Metodo che costruisce lo script di creazione della tabella della categoria
        /// </summary>
        /// <param name="NomeTabella"></param>
        /// <param name="lstStrutturaProspettiva"></param>
        /// <param name="bCancellaSeEsiste"></param>
        /// <returns></returns>
        public static SqlCommand CreaScriptNuovaCategoria(string NomeTabella, List<StrutturaProspettive> lstStrutturaProspettiva, bool bCancellaSeEsiste = false)
        {
            // Builds the CREATE TABLE command for a category's P_ table. When bCancellaSeEsiste is
            // true and IsTabellaEsistente finds the table, a DROP TABLE is put in front of it.
            // Each column gets an inline DEFAULT, and no key constraint is written. The command is
            // returned without being executed.
            string sql = string.Empty;

            // Without the flag, creating a table that already exists is left to SQL Server to
            // reject.
            if (bCancellaSeEsiste)
            {
                if (IsTabellaEsistente(ClsStrutture.Prefisso.P_.ToString() + NomeTabella))
                {
                    sql = "DROP TABLE [" + EscapeNomeOggetto(ClsStrutture.Prefisso.P_.ToString() + NomeTabella) + "] ";
                }
            }

            // DROP and CREATE are joined in one command text, so they are sent together.
            sql = sql + " CREATE TABLE [" + EscapeNomeOggetto(ClsStrutture.Prefisso.P_.ToString() + NomeTabella) + " ] (";

            string sqlcampi = string.Empty;

            foreach (StrutturaProspettive istr in lstStrutturaProspettiva)
            {
                // The generic Tipo for the field letter formats ValDefault as a SQL literal in the
                // DEFAULT clause.
                Tipo tipo = Tipo.GetTipoGenericByLettera(istr.Tipo);

                // For example, fields A and B give " [A] <type><null> DEFAULT ( a ), [B]
                // <type><null> DEFAULT ( b ),". The trailing comma is then trimmed.
                sqlcampi = sqlcampi + " [" + EscapeNomeOggetto(istr.Nome) + "] " + CostruisciTipo(istr.Tipo, istr.Lunghezza) + CostruisciObbligatorio(istr.Obbligatorio) + " DEFAULT ( " + tipo.GetFormatoParametroByOperatore(istr.ValDefault) + "),";

            }
            // Removes only the final comma, so the column list closes cleanly with ")".
            sqlcampi = sqlcampi.TrimEnd(',');
            sql = sql + sqlcampi + ")";

            SqlCommand cr = new SqlCommand(sql);
            return cr;
        }

        #endregion
        /// <summary>
        /// Creates a base table: checks that the code is free, numbers the fields with
        /// ValidaCampiTabella, then queues the header and field inserts, the
        /// CreaScriptNuovaTabellaBase command and the rewritten "T" rights, and runs them as one
        /// transaction. When Codice is null, nothing happens and the method returns true.
        /// </summary>
        public static bool CreaNuovaTabellaBase(Tabelle recordTestataTabella, List<CampiTabella> lstCampiTabella,
                                                List<DirittiGruppi> lstDirittiGruppi, List<DirittiDitta> lstDirittiDitta,
                                                out string errore)
        {
            errore = string.Empty;
            bool bResult = true;
            try
            {
                // Only a non-null code is checked against Tabelle and created.
                if (recordTestataTabella.Codice != null)
                {
                    Tabelle recordTestata = Tabelle.GetByPk(recordTestataTabella.Codice);
                    if (recordTestata != null)
                    {
                        errore = "Tabella base esistente.";
                        bResult = false;

                    }
                    else
                    {
                        recordTestata = recordTestataTabella;

                        // An empty field list returns false with a message asking for at least one
                        // field.
                        if (lstCampiTabella.Count() > 0)
                        {
                            // ValidaCampiTabella returns exactly "OK." on success. Any other text
                            // is copied into errore and stops creation.
                            string strRisultato = ValidaCampiTabella(lstCampiTabella, recordTestataTabella.Codice);
                            if (strRisultato == "OK.")
                            {

                                try
                                {
                                    // Field inserts are queued before the CREATE TABLE command.
                                    // Validation above has already set each field's CodTabella,
                                    // CodCampo and Posizione.
                                    TnetSqlCommandCollection trans = new TnetSqlCommandCollection();
                                    SqlCommand ins = recordTestata.GetInsertCommand();
                                    trans.AddCommand(ins);
                                    for (int i = 0; i < lstCampiTabella.Count; i++)
                                    {
                                        SqlCommand ins1 = lstCampiTabella[i].GetInsertCommand();
                                        trans.AddCommand(ins1);
                                    }
                                    // The script is built from the already-validated fields, so
                                    // the default values filled in by validation are included in
                                    // it.
                                    SqlCommand cr = CreaScriptNuovaTabellaBase(recordTestataTabella, lstCampiTabella);
                                    trans.AddCommand(cr);

                                    // Rights rows with Codice 0 receive the base table code. Each
                                    // group must then exist and each row must carry type "T" with
                                    // that code.
                                    for (int i = 0; i < lstDirittiGruppi.Count; i++)
                                    {
                                        if (lstDirittiGruppi[i].Codice == 0)
                                            lstDirittiGruppi[i].Codice = recordTestataTabella.Codice;
                                    }
                                    // Every failure appends to errore and clears bResult, so
                                    // several problems can be reported in one call.
                                    foreach (DirittiGruppi dir in lstDirittiGruppi)
                                    {
                                        if (Gruppi_Anagrafe.GetByPk(dir.CodGruppo) == null)
                                        {
                                            errore = errore + Environment.NewLine + "Gruppo non trovato";
                                            bResult = false;
                                        }
                                        else if (dir.Codice != recordTestataTabella.Codice || dir.Tipo != "T")
                                        {
                                            errore = errore + " Codice e/o Tipo non sono uniformi in tutte le righe. " + Environment.NewLine;
                                            bResult = false;
                                        }
                                    }
                                    // Group rights are rewritten only when every group row passed.
                                    // The old "T" rows are deleted first, then fresh copies are
                                    // inserted.
                                    if (bResult)
                                    {
                                        if (recordTestataTabella.Codice != 0)
                                        {
                                            DirittiGruppi_Collection dtb = DirittiGruppi.GetByTipoCodice("T", recordTestataTabella.Codice);
                                            if (dtb != null)
                                            {
                                                foreach (DirittiGruppi dig in dtb)
                                                {
                                                    trans.AddCommand(dig.GetDeleteCommand());

                                                }
                                            }
                                            foreach (DirittiGruppi dg in lstDirittiGruppi)
                                            {
                                                DirittiGruppi dis = new DirittiGruppi();
                                                dis.CodGruppo = dg.CodGruppo;
                                                dis.Codice = dg.Codice;
                                                dis.CopiaFile = dg.CopiaFile;
                                                dis.Lettura = dg.Lettura;
                                                dis.Scrittura = dg.Scrittura;
                                                dis.Tipo = dg.Tipo;
                                                trans.AddCommand(dis.GetInsertCommand());

                                            }
                                        }
                                    }



                                    // Company rights follow the same fill, check, delete and
                                    // insert sequence with type "T". Their rewrite does not depend
                                    // on bResult.
                                    for (int i = 0; i < lstDirittiDitta.Count; i++)
                                    {
                                        if (lstDirittiDitta[i].Codice == 0)
                                            lstDirittiDitta[i].Codice = recordTestataTabella.Codice;
                                    }
                                    foreach (DirittiDitta dir in lstDirittiDitta)
                                    {

                                        if (Ditte.GetByPk(dir.Ditta) == null)
                                        {
                                            errore = errore + Environment.NewLine + "Ditta non trovata";
                                            bResult = false;
                                        }
                                        else if (dir.Codice != recordTestataTabella.Codice || dir.Tipo != "T")
                                        {
                                            errore = errore + " Codice e/o Tipo non sono uniformi in tutte le righe. " + Environment.NewLine;
                                            bResult = false;
                                        }
                                    }
                                    // Deletes of existing "T" company rights for this code are
                                    // queued ahead of the new inserts.
                                    if (recordTestataTabella.Codice != 0)
                                    {


                                        DirittiDitta_Collection ddi = DirittiDitta.GetByTipoCodice("T", recordTestataTabella.Codice);
                                        if (ddi != null)
                                        {

                                            foreach (DirittiDitta did in ddi)
                                            {

                                                trans.AddCommand(did.GetDeleteCommand());
                                            }
                                        }
                                        foreach (DirittiDitta dg in lstDirittiDitta)
                                        {
                                            DirittiDitta ddi1 = new DirittiDitta();
                                            ddi1.Ditta = dg.Ditta;
                                            ddi1.Codice = dg.Codice;
                                            ddi1.Lettura = dg.Lettura;
                                            ddi1.Scrittura = dg.Scrittura;
                                            ddi1.Tipo = dg.Tipo;
                                            trans.AddCommand(ddi1.GetInsertCommand());
                                        }
                                    }
                                    // An exception here is caught by the inner handler, which
                                    // stores its message in errore and returns false.
                                    TnetSql.ExecuteTransaction(trans);
                                    bResult = true;
                                }
                                catch (Exception w)
                                {
                                    errore = w.Message;
                                    bResult = false;
                                }
                            }
                            else
                            {
                                errore = strRisultato;
                                bResult = false;
                            }
                        }
                        else
                        {
                            errore = "Per proseguire occorre specificare almeno un campo per la tabella di base corrente.";
                            bResult = false;
                        }
                    }
                }
            }
            catch (Exception exe)
            {
                errore = exe.Message;
                bResult = false;
            }
            return bResult;
        }


        /// <summary>
        /// Returns an empty string for every value of strAutoincrement, so base-table columns
        /// receive no extra text from the Autoincrementante flag.
        /// </summary>
        private static string CostruisciAutoincrement(string strAutoincrement)
        {
            return string.Empty;
        }

        #region aggiungi campi struttura
        /// <summary>
        /// Prepares category fields in place: each record gets the category code and a 1-based
        /// NumCampo and Posizione taken from its list position, and empty defaults are filled by
        /// type. Returns false with the exception message if anything throws.
        /// </summary>
        private static bool ValidaCorpoCategoria(List<StrutturaProspettive> lstStrutturaProspettiva, int? codiceCategoria, out string errore)
        {
            errore = string.Empty;
            bool bRisultato = true;
            try
            {
                foreach (StrutturaProspettive recordStruttura in lstStrutturaProspettiva)
                {

                    // Every field is tied to the category being created, whatever CodScheda it
                    // carried before.
                    recordStruttura.CodScheda = codiceCategoria;
                    // IndexOf returns the first entry that Equals the record. A list of three
                    // distinct records gets NumCampo and Posizione 1, 2 and 3.
                    recordStruttura.NumCampo = lstStrutturaProspettiva.IndexOf(recordStruttura) + 1;
                    recordStruttura.Posizione = lstStrutturaProspettiva.IndexOf(recordStruttura) + 1;
                    // Both null and "" are replaced, so after this loop ValDefault is filled for
                    // every field.
                    if (recordStruttura.ValDefault == null || recordStruttura.ValDefault.Equals(string.Empty))
                    {
                        recordStruttura.ValDefault = GetValoreDefaultByTipo(recordStruttura.Tipo);
                    }
                }
            }
            catch (Exception exe)
            {
                bRisultato = false;
                errore = exe.Message;
            }
            return bRisultato;
        }
        /// <summary>
        /// Runs ValidaStrutturaProspettiva on each field with one shared counter that starts at
        /// iMaxNumCampo. It stops and returns the error text at the first field that does not
        /// return "OK.", and returns "OK." when all pass.
        /// </summary>
        private static string ValidaListaStrutturaProspettiva(int iMaxNumCampo, List<StrutturaProspettive> lstStrutturaProspettiva, int? codiceCategoria)
        {

            try
            {
                foreach (StrutturaProspettive recordStruttura in lstStrutturaProspettiva)
                {
                    // The counter is passed by ref, so numbers handed out to one field carry over
                    // to the next field in this loop.
                    if (!ValidaStrutturaProspettiva(ref iMaxNumCampo, recordStruttura, codiceCategoria).Equals("OK."))
                    {
                        return "Errore nella validazione dei campi della categoria.";
                    }
                }
                return "OK.";
            }
            catch
            {
                return "Errore nella validazione dei campi della categoria.";
            }
        }

        /// <summary>
        /// Fills the missing values of one field in place. CodScheda is always set; a null or zero
        /// NumCampo takes the next counter value; a zero Posizione becomes counter + 1; an empty
        /// ValDefault gets the type's default. Returns "OK." or an error text.
        /// </summary>
        private static string ValidaStrutturaProspettiva(ref int index, StrutturaProspettive campo, int? codiceCategoria)
        {
            try
            {

                campo.CodScheda = codiceCategoria;
                // With index 4, a field with NumCampo 0 gets 5 and the counter becomes 5. A field
                // that already has NumCampo 2 leaves the counter at 4.
                if (campo.NumCampo == null || campo.NumCampo == 0)
                {
                    campo.NumCampo = ++index;
                }
                // Uses the counter after any increment. In the first case above Posizione becomes
                // 6; in the second it becomes 5.
                if (campo.Posizione == 0)
                {
                    campo.Posizione = index + 1;
                }
                // Null and empty defaults are both replaced by GetValoreDefaultByTipo.
                if (campo.ValDefault == null || campo.ValDefault.Equals(string.Empty))
                {
                    campo.ValDefault = GetValoreDefaultByTipo(campo.Tipo);
                }
            }
            catch
            {
                return "Errore nella validazione dei campi della categoria.";
            }

            return "OK.";
        }

        /// <summary>
        /// Numbers base-table fields in place from their 1-based list position and fills empty
        /// defaults by type. Returns "OK." on success, which CreaNuovaTabellaBase checks for, or
        /// "Valida campi Tabella base." if anything throws.
        /// </summary>
        private static string ValidaCampiTabella(List<CampiTabella> lstCampiTabella, int? codiceTabella)
        {

            try
            {
                foreach (CampiTabella recordCampo in lstCampiTabella)
                {
                    recordCampo.CodTabella = codiceTabella;
                    // CodCampo and Posizione share the same value, for example 1, 2 and 3 for
                    // three fields. A record that Equals an earlier one gets that earlier number.
                    recordCampo.CodCampo = lstCampiTabella.IndexOf(recordCampo) + 1;
                    recordCampo.Posizione = lstCampiTabella.IndexOf(recordCampo) + 1;
                    if (recordCampo.ValDefault == null || recordCampo.ValDefault.Equals(string.Empty))
                    {
                        recordCampo.ValDefault = GetValoreDefaultByTipo(recordCampo.Tipo);
                    }
                }
            }
            catch
            {
                return "Valida campi Tabella base.";
            }
            return "OK.";
        }

        /// <summary>
        /// Maps a field type letter to the default text stored when none was given. Unknown types
        /// fall back to a single space, like alphanumeric types.
        /// </summary>
        private static string GetValoreDefaultByTipo(string tipo)
        {
            switch (Tipo.GetTipoOperatoreByLettera(tipo))
            {
                case Tipo.TipoOperatore.Alfanumerico:
                    return " ";

                case Tipo.TipoOperatore.Logico:
                    return "N";

                // Uses today's date in the current culture's short date format, so the stored text
                // depends on the machine's culture settings.
                case Tipo.TipoOperatore.Temporale:
                    return DateTime.Now.ToShortDateString();

                case Tipo.TipoOperatore.IntegerNumerico:
                    return "0";

                case Tipo.TipoOperatore.DoubleNumerico:
                    return "0";

                default: return " ";
            }
        }
        #endregion
        //restituisce il nome del vincolo di default di una colonna
        private static string GetNomeConstraintDefault(string strNomeTabella, string strNomeColonna)
        {
            // Finds the default constraint name for a column by joining sys.all_columns,
            // sys.tables and sys.default_constraints. Single quotes in both names are doubled so
            // they fit inside the string literals. If there is no match, Rows[0] throws because
            // the result is empty.
            string sql = "select c.name from sys.all_columns a ";
            sql = sql + " inner join sys.tables b on a.object_id = b.object_id ";
            sql = sql + "inner join sys.default_constraints c  on a.default_object_id = c.object_id ";
            sql = sql + "where b.name= '" + (strNomeTabella ?? string.Empty).Replace("'", "''") + "' and a.name = '" + (strNomeColonna ?? string.Empty).Replace("'", "''") + "'";

            DataTable dtb = TnetSql.ExecuteReader(sql);
            // Only the first matching row is read.
            return dtb.Rows[0].Field<string>(0).ToString();

        }
        //ritorna il progressivo dell'ultimo codice di testata inserito
        private static int GetProgressivoTestataStruttura()
        {


            // Returns the highest TestataProspettiva.Codice plus one, so a maximum of 12 gives 13.
            // On an empty table MAX returns NULL, and Field<int> throws on DBNull.
            string sql = "SELECT MAX(Codice) AS massimo FROM  [TestataProspettiva]";
            DataTable dtb = TnetSql.ExecuteReader(sql);

            // The value is read as int, converted to text and parsed back to int before 1 is
            // added.
            return Convert.ToInt32(dtb.Rows[0].Field<int>(0).ToString()) + 1;

        }

        private static int GetProgressivoStrutturaProspettiva()
        {


            // Same MAX-plus-one rule, applied to CodScheda in StrutturaProspettive, with no
            // handling for an empty table.
            string sql = "SELECT MAX(CodScheda) AS massimo FROM  [StrutturaProspettive]";
            DataTable dtb = TnetSql.ExecuteReader(sql);

            return Convert.ToInt32(dtb.Rows[0].Field<int>(0).ToString()) + 1;

        }

        private static int GetProgressivoStrutturaProspettiva(int Codice)
        {
            // Returns the next field number within one category: the highest NumCampo for that
            // CodScheda plus one, so a maximum of 7 gives 8.
            string sql = "SELECT MAX(NumCampo) AS massimo FROM  [StrutturaProspettive] " + "where CodScheda = " + Codice.ToString();
            DataTable dtb = TnetSql.ExecuteReader(sql);

            int mass;
            try
            {
                // When the category has no fields, MAX gives NULL, Field<int> throws, and the
                // handler below returns 1.
                mass = dtb.Rows[0].Field<int>(0);

                return Convert.ToInt32(mass.ToString()) + 1;
            }
            catch (Exception)
            {

                // Any failure here, including the NULL case above, yields 1.
                return 1;
            }
        }
        /// <summary>
        /// Returns MAX of one column in a base table plus one. The column name and T_ table name
        /// come from the CampiTabella and Tabelle records. A NULL maximum, which happens on an
        /// empty table, or any non-int value gives 1.
        /// </summary>
        public static int GetProgressivoTabellaBase(int codCampo, int codTabella)
        {
            // These lookups are outside the try block, so a missing table or field record throws
            // to the caller rather than returning 1.
            Tabelle tabella = Tabelle.GetByPk(codTabella);
            CampiTabella campo = CampiTabella.GetByPk(codTabella, codCampo);
            // Both the column and the table name are escaped for brackets. For example, table
            // Descrizione "Art" and field "Num" give SELECT MAX([Num]) AS massimo FROM [T_Art].
            string sql = "SELECT MAX([" + EscapeNomeOggetto(campo.Nome) + "]) AS massimo FROM  [" + EscapeNomeOggetto(ClsStrutture.Prefisso.T_.ToString() + tabella.Descrizione) + "]";
            DataTable dtb = TnetSql.ExecuteReader(sql);

            try
            {
                // MAX without GROUP BY returns one row even on an empty table, so the NULL case is
                // handled by the catch below rather than by this check.
                if (dtb.Rows.Count > 0)
                {
                    int mass = dtb.Rows[0].Field<int>(0);

                    return Convert.ToInt32(mass.ToString()) + 1;
                }
                else
                    return 1;

            }
            catch (Exception)
            {

                // Reached when the maximum is DBNull or not an int. Numbering then starts at 1.
                return 1;
            }
        }

        #endregion


    }
}
