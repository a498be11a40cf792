/*
 * Reads and updates rows in per-category tables whose names are built at run time, putting
 * bracketed identifiers through QuotaNome into SQL text and running every command through
 * TnetSql.ExecuteReader. GetPathFileByCategoria, GetDataULtMod and setZipByCategoria share the
 * same WHERE assembly. The caller's filters are grouped in parentheses, then a CodiceDitta
 * condition and, where the table has one, an Ultima Revisione condition are appended. Other
 * methods list signed or XML documents that have no stored certificate expiry. They then write the
 * expiry or the FirmaDigitale flag back by IdCampo and CodiceDitta. Failures inside the try blocks
 * come back as false, a fallback date or text in Errore, not as exceptions.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
    public static partial class EntityDinamica
    {
        /// <summary>
        /// Returns the largest value of column nomeCampo in table P_ plus nomeCategoria. Only rows
        /// are counted whose nomeCampoId is a CodCampo from AS_Lotti rows in state 'F' that match
        /// annoFiscale, codiceDitta, codAnagrafeDittaImprInf, codTipoDocImpronta and codCategoria.
        /// When nothing matches, the far-future default assigned just below is returned.
        /// </summary>
        public static DateTime GetDataFineValiditaCategoriaInLottiDiUnaTipologiaZalveNixormatica(string nomeCategoria, string nomeCampo, string nomeCampoId, int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf, int codTipoDocImpronta, int codCategoria)
        {
            //N.B: la categoria è chiamata P_[nomecategoria]
            DateTime dt = new DateTime(2099, 12, 31);
            // Column and table names cannot be SQL parameters, so they are inserted as bracketed
            // identifiers through QuotaNome, while each filter value goes through the five typed
            // parameters added next.
            SqlCommand cmd = new SqlCommand("SELECT MAX(["+QuotaNome(nomeCampo)+"]) FROM [P_"+QuotaNome(nomeCategoria)+
                "] WHERE ["+ QuotaNome(nomeCampoId)+"] IN (SELECT DISTINCT CodCampo FROM AS_Lotti_Testata AS L_TESTA "
            + "INNER JOIN AS_TipiDocumento_Testata AS TIP_DOC ON L_TESTA.TipoDocumento = TIP_DOC.Codice JOIN AS_Lotti_Corpo AS L_CORPO "
            + "ON L_TESTA.Codice = L_CORPO.CodLotto WHERE L_TESTA.AnnoImpostaZalveNix=@AnnoImpostaZalveNix AND L_TESTA.CodiceDitta=@CodiceDitta "
            + "AND L_TESTA.Stato='F' "
            + " AND L_TESTA.CodiceAnagraficaDittaZalveNix=@CodiceAnagraficaDittaZalveNix"
            + " AND TIP_DOC.TipoDocZalveNix=@TipoDocZalveNix"
            + " AND L_CORPO.CodCategoria=@CodCategoria)");
            SqlParameter paramAnnoImpostaZalveNix = new SqlParameter("@AnnoImpostaZalveNix", annoFiscale);
            paramAnnoImpostaZalveNix.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramAnnoImpostaZalveNix);

            SqlParameter paramCodiceDittaa = new SqlParameter("@CodiceDitta", codiceDitta);
            paramCodiceDittaa.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramCodiceDittaa);

            SqlParameter paramCodAnagrafeDittaImprInf = new SqlParameter("@CodiceAnagraficaDittaZalveNix", codAnagrafeDittaImprInf);
            paramCodAnagrafeDittaImprInf.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramCodAnagrafeDittaImprInf);

            SqlParameter paramCodCategoria = new SqlParameter("@CodCategoria", codCategoria);
            paramCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramCodCategoria);

            SqlParameter paramCodTipoDocImpr = new SqlParameter("@TipoDocZalveNix", codTipoDocImpronta);
            paramCodTipoDocImpr.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramCodTipoDocImpr);
            System.Data.DataTable dtbl = TnetSql.ExecuteReader(cmd);
            // MAX over zero rows still yields one row holding NULL, so the DBNull check is what
            // keeps the default when no row matches.
            if (dtbl != null && dtbl.Rows.Count > 0 && dtbl.Rows[0][0] != DBNull.Value)
            {
                dt = Convert.ToDateTime(dtbl.Rows[0][0]);
            }
            return dt;
        }

        /// <summary>
        /// Doubles each closing bracket so the name stays one identifier inside the square brackets
        /// the callers put around it; for example a]b becomes a]]b, and null becomes the empty
        /// string.
        /// </summary>
        private static string QuotaNome(string nome)
        {
            return (nome ?? string.Empty).Replace("]", "]]");
        }

        /// <summary>
        /// Has SQL Server resolve the name with OBJECT_ID and return it as a quoted schema.table
        /// pair; if no such object exists the expression is NULL, arrives as DBNull, and the method
        /// returns null.
        /// </summary>
        private static string RisolviNomeTabella(string nomeTabella)
        {
            SqlCommand cmd = new SqlCommand("SELECT QUOTENAME(OBJECT_SCHEMA_NAME(OBJECT_ID(@nomeTabella))) + '.' + QUOTENAME(OBJECT_NAME(OBJECT_ID(@nomeTabella)))");
            SqlParameter param = new SqlParameter("@nomeTabella", (nomeTabella ?? string.Empty).Trim());
            param.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param);
            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0 && dt.Rows[0][0] != DBNull.Value)
            {
                return Convert.ToString(dt.Rows[0][0]);
            }
            return null;
        }

        /// <summary>
        /// Fills strPathFile with PathFile and IdCampo of rows in the category's table that pass
        /// the caller's filters and the appended CodiceDitta and Ultima Revisione conditions.
        /// Returns true even with no rows, leaving an empty list, and false if anything inside the
        /// try throws; exceptions from the two lookups before the try reach the caller.
        /// </summary>
        public static bool GetPathFileByCategoria(string login,string codDitta ,string AzinedaBusiness, int idCategoria, List<ClsFiltroGenerico> lstFiltri, bool btutti,bool bPrimo, out List<Documento> strPathFile)
        {
            strPathFile = new List<Documento>();
            TestataProspettiva item = TestataProspettiva.GetByPk(idCategoria);
            StrutturaProspettive_Collection sps = StrutturaProspettive.GetByCodice(idCategoria);
            string struttura = string.Empty;

            string select = "SELECT ";
            // With btutti false the query returns a single row; which row depends on the ORDER BY
            // chosen further down.
            if (!btutti)
            {
                select += " TOP 1 ";
            }
            select += "PathFile,IdCampo";
            string from = "  FROM [" + ClsStrutture.Prefisso.DATIDINAMICI + QuotaNome(item.Descrizione) + "]";
            string where = string.Empty;
            // The caller's filters become the base WHERE clause; the mandatory conditions are
            // merged into it below.
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                where = CostruisciFiltri(lstFiltri, "AND");
            }
            try
            {
                string filtroconUltimaRev = "";
                List<ClsFiltroGenerico> lstFiltro = new List<ClsFiltroGenerico>();
                /* Filtro per presenza Ditta */
                StrutturaProspettive sp = sps.Find(c => c.Nome.Equals("CodiceDitta"));
                ClsFiltroGenerico fltDitta = new ClsFiltroGenerico();
                fltDitta.NomeFiltro = sp.Nome;
                fltDitta.Tipo = Tipo.GetTipoGenericByLettera("A");
                fltDitta.Operatore = "=";
                fltDitta.Valore = BUS_Ditte.GetByDittaBusiness(codDitta, AzinedaBusiness).DittaBed;
                lstFiltro.Add(fltDitta);
                /* Filtro Ultima Revisione */
                ClsFiltroGenerico fltUltRev = new ClsFiltroGenerico();
                // The Ultima Revisione condition with value 'S' is added only when the category's
                // structure has that column.
                StrutturaProspettive spUltRev = sps.Find(c => c.Nome == "Ultima Revisione");
                if (spUltRev != null)
                {
                    fltUltRev.NomeFiltro = spUltRev.Nome;
                    fltUltRev.Tipo = Tipo.GetTipoGenericByLettera(spUltRev.Tipo);
                    fltUltRev.Operatore = "=";
                    fltUltRev.Valore = "S";
                    lstFiltro.Add(fltUltRev);
                }

                // The caller's clause is wrapped in parentheses after its WHERE, and the
                // separately built mandatory clause has its WHERE turned into AND before being
                // appended. Schematically, WHERE a AND b plus WHERE ditta AND rev becomes WHERE (
                // a AND b) AND ditta AND rev. Replace acts on every occurrence of WHERE in the
                // text.
                if (where != string.Empty)
                {
                    filtroconUltimaRev = CostruisciFiltri(lstFiltro, " AND ").Replace("WHERE", "AND");
                    where = where.Replace("WHERE", "WHERE (") + ")";
                    where = where + " " + filtroconUltimaRev;
                }
                else
                {
                    where = CostruisciFiltri(lstFiltro, " AND ");
                }
                struttura = select + from + where + " ";
                // btutti false and bPrimo false gives TOP 1 with descending order, so the most
                // recently modified row. btutti false and bPrimo true gives the oldest row. btutti
                // true returns every row, oldest first. IdCampo orders rows with equal dates.
                if (!btutti && !bPrimo)
                {
                    struttura += " Order by DataUltimaModifica  DESC , IdCampo DESC";
                }
                else
                {
                    struttura += " Order by DataUltimaModifica   , IdCampo ";
                }

                DataTable dt = TnetSql.ExecuteReader(struttura);
                if (dt.Rows.Count > 0)
                {

                    // Column 1 (IdCampo) becomes idDocumento and column 0 (PathFile) becomes
                    // nomeFile, matching the order of the SELECT list.
                    strPathFile = dt.AsEnumerable().Select(rw => new Documento { idDocumento = Convert.ToInt32(rw[1]), nomeFile = Convert.ToString(rw[0]) }).ToList();
                }
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Returns the latest DataUltimaModifica among rows chosen by the same filter logic as
        /// GetPathFileByCategoria. If there is none, or any step in the try fails, it returns the
        /// fixed early fallback date.
        /// </summary>
        public static DateTime GetDataULtMod(string login, string codDitta, string AzinedaBusiness, int idCategoria, List<ClsFiltroGenerico> lstFiltri)
        {
            DateTime dt = DateTime.Parse("1900-01-01");
            TestataProspettiva item = TestataProspettiva.GetByPk(idCategoria);
            StrutturaProspettive_Collection sps = StrutturaProspettive.GetByCodice(idCategoria);
            string struttura = string.Empty;

            string select = "SELECT MAX(DataUltimaModifica)";
            string from = "  FROM [" + ClsStrutture.Prefisso.DATIDINAMICI + QuotaNome(item.Descrizione) + "]";
            string where = string.Empty;
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                where = CostruisciFiltri(lstFiltri, "AND");
            }
            try
            {
                string filtroconUltimaRev = "";
                List<ClsFiltroGenerico> lstFiltro = new List<ClsFiltroGenerico>();
                /* Filtro per presenza Ditta */
                StrutturaProspettive sp = sps.Find(c => c.Nome.Equals("CodiceDitta"));
                ClsFiltroGenerico fltDitta = new ClsFiltroGenerico();
                fltDitta.NomeFiltro = sp.Nome;
                fltDitta.Tipo = Tipo.GetTipoGenericByLettera("A");
                fltDitta.Operatore = "=";
                fltDitta.Valore = BUS_Ditte.GetByDittaBusiness(codDitta, AzinedaBusiness).DittaBed;
                lstFiltro.Add(fltDitta);
                /* Filtro Ultima Revisione */
                ClsFiltroGenerico fltUltRev = new ClsFiltroGenerico();
                StrutturaProspettive spUltRev = sps.Find(c => c.Nome == "Ultima Revisione");
                if (spUltRev != null)
                {
                    fltUltRev.NomeFiltro = spUltRev.Nome;
                    fltUltRev.Tipo = Tipo.GetTipoGenericByLettera(spUltRev.Tipo);
                    fltUltRev.Operatore = "=";
                    fltUltRev.Valore = "S";
                    lstFiltro.Add(fltUltRev);
                }

                if (where != string.Empty)
                {
                    filtroconUltimaRev = CostruisciFiltri(lstFiltro, " AND ").Replace("WHERE", "AND");
                    where = where.Replace("WHERE", "WHERE (") + ")";
                    where = where + " " + filtroconUltimaRev;
                }
                else
                {
                    where = CostruisciFiltri(lstFiltro, " AND ");
                }
                struttura = select + from + where;

                DataTable dtDB = TnetSql.ExecuteReader(struttura);
                if (dtDB.Rows.Count > 0)
                {

                    // With no matching rows MAX returns NULL, whose text is empty; DateTime.Parse
                    // then throws and the catch restores the fallback date, so an empty selection
                    // ends there too.
                    dt =DateTime.Parse( dtDB.Rows[0][0].ToString());
                }

            }
            catch
            {
                dt = DateTime.Parse("1900-01-01");
                
            }
            return dt;
        }
        /// <summary>
        /// Sets strPathFile to the PathFile of the matching row with the earliest
        /// DataUltimaModifica, using the same filter logic as GetPathFileByCategoria. When no row
        /// matches, the string stays empty and the result is still true.
        /// </summary>
        public static bool setZipByCategoria(string login, string codDitta, string AzinedaBusiness, int idCategoria, List<ClsFiltroGenerico> lstFiltri, out string strPathFile)
        {
            strPathFile = "";
            TestataProspettiva item = TestataProspettiva.GetByPk(idCategoria);
            StrutturaProspettive_Collection sps = StrutturaProspettive.GetByCodice(idCategoria);

            string select = "SELECT TOP 1 PathFile";
            string from = "  FROM [" + ClsStrutture.Prefisso.DATIDINAMICI + QuotaNome(item.Descrizione) + "]";

            string where = string.Empty;
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                where = CostruisciFiltri(lstFiltri, "AND");
            }
            try
            {
                string filtroconUltimaRev = "";
                List<ClsFiltroGenerico> lstFiltro = new List<ClsFiltroGenerico>();
                /* Filtro per presenza Ditta */
                StrutturaProspettive sp = sps.Find(c => c.Nome.Equals("CodiceDitta"));
                ClsFiltroGenerico fltDitta = new ClsFiltroGenerico();
                fltDitta.NomeFiltro = sp.Nome;
                fltDitta.Tipo = Tipo.GetTipoGenericByLettera("A");
                fltDitta.Operatore = "=";
                fltDitta.Valore = BUS_Ditte.GetByDittaBusiness(codDitta,AzinedaBusiness).DittaBed;
                lstFiltro.Add(fltDitta);
                /* Filtro Ultima Revisione */
                ClsFiltroGenerico fltUltRev = new ClsFiltroGenerico();
                StrutturaProspettive spUltRev = sps.Find(c => c.Nome == "Ultima Revisione");
                if (spUltRev != null)
                {
                    fltUltRev.NomeFiltro = spUltRev.Nome;
                    fltUltRev.Tipo = Tipo.GetTipoGenericByLettera(spUltRev.Tipo);
                    fltUltRev.Operatore = "=";
                    fltUltRev.Valore = "S";
                    lstFiltro.Add(fltUltRev);
                }

                if (where != string.Empty)
                {
                    filtroconUltimaRev = CostruisciFiltri(lstFiltro, " AND ").Replace("WHERE", "AND");
                    where = where.Replace("WHERE", "WHERE (") + ")";
                    where = where + " " + filtroconUltimaRev;
                }
                else
                {
                    where = CostruisciFiltri(lstFiltro, " AND ");
                }

                // Ascending order with TOP 1 picks the oldest row; unlike GetPathFileByCategoria,
                // rows with equal dates are not ordered by IdCampo.
                DataTable dt = TnetSql.ExecuteReader(select + from + where + " Order by DataUltimaModifica ");
                if (dt.Rows.Count > 0)
                {

                    strPathFile = dt.Rows[0][0].ToString();
                }
                return true;
            }
            catch
            {
                return false;
            }
        }


        /// <summary>
        /// Returns the requested columns of every row whose PathFile ends in the given file name,
        /// as one flat list of strings. It tries NomeFileFirmato first and NomeFile only when that
        /// finds nothing.
        /// </summary>
        public static List<string> GetValoriCampiByNomeFile(string codiceditta,string nomeTabella, List<string> elencoCampiSelect, string NomeFile,string NomeFileFirmato)
        {
            List<string> campi = new List<string>();
            foreach (string s in elencoCampiSelect)
            {
                // Each requested name is bracketed so names with spaces or closing brackets still
                // form one identifier.
                campi.Add("[" + QuotaNome(s) + "]");
            }

            // The table must exist; an unknown name returns an empty list without running the
            // query.
            string tabella = RisolviNomeTabella(nomeTabella);
            if (tabella == null)
            {
                return new List<string>();
            }

            // The WHERE expression keeps the part of PathFile after its last backslash. With
            // C:\doc\a.pdf, the reversed text is fdp.a\cod\:C and its first backslash is at
            // position 6. SUBSTRING from 0 with length 6 yields the 5 characters fdp.a, and
            // reversing gives a.pdf. A path with no backslash yields the empty string.
            SqlCommand cmd = new SqlCommand(" select " + string.Join(",", campi.ToArray()) + " from " + tabella + " where  reverse(  SUBSTRING(REVERSE ([PathFile]),0,  CHARINDEX ('\\',REVERSE ([PathFile])))  )=@nomefile");
            SqlParameter param = new SqlParameter("@nomefile", NomeFileFirmato);
            param.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param);
            DataTable dt=TnetSql.ExecuteReader(cmd);
            if (dt==null || dt.Rows.Count==0)
            {
                // The same parameter object is re-added with NomeFile as its value and the command
                // runs a second time.
                cmd.Parameters.Clear();
                param.Value=NomeFile;
                cmd.Parameters.Add(param);
                dt = TnetSql.ExecuteReader(cmd);
            }
            if (dt != null)
            if (dt != null && dt.Rows.Count > 0)
            {
                // Values are flattened row by row: two columns over two rows give four strings in
                // the order row 1 column 1, row 1 column 2, row 2 column 1, row 2 column 2. DBNull
                // values become empty strings.
                return dt.AsEnumerable().SelectMany(row => row.ItemArray.Select(v => Convert.ToString(v))).ToList<string>();
            }
            else
            {
                return new List<string>();
            }
            return null;

        }


        /// <summary>
        /// Replaces dt with rows where FirmaDigitale is 'S' and the certificate expiry is null or
        /// equals the far-future value that
        /// GetDataFineValiditaCategoriaInLottiDiUnaTipologiaZalveNixormatica uses as its default.
        /// On failure the full exception text goes to Errore, false is returned, and dt keeps its
        /// previous content.
        /// </summary>
        public static bool GetDocumentiFirmatiSenzaScadenzaCertificato(string NomeCategoria, ref System.Data.DataTable dt, ref string Errore)
        {
            try
            {
                bool ret = true;
                string tabProspettiva = "   [" + ClsStrutture.Prefisso.DATIDINAMICI + QuotaNome(NomeCategoria) + "]";
                string query = " SELECT        PathFile,  IdCampo, CodiceDitta,  [Data scadenza certificato]  as dtScadenza FROM " + tabProspettiva
                    + " WHERE        (FirmaDigitale = N'S') AND ([Data scadenza certificato] = CONVERT(DATETIME, '2099-12-31 00:00:00', 102) or [Data scadenza certificato]  is null)";


                dt = TnetSql.ExecuteReader(query);

                return ret;
            }
            catch(Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }


        }
        /// <summary>
        /// Same contract as GetDocumentiFirmatiSenzaScadenzaCertificato, but for rows with
        /// FirmaDigitale 'N' whose PathFile contains .xml anywhere, not only as the extension. A
        /// value other than N written by UpdateFlagFirmaDigitaleXml takes the row out of this
        /// result.
        /// </summary>
        public static bool GetDocumentiXmlFirmatiSenzaScadenzaCertificato(string NomeCategoria, ref System.Data.DataTable dt, ref string Errore)
        {
            try
            {
                bool ret = true;
                string tabProspettiva = "[" + ClsStrutture.Prefisso.DATIDINAMICI + QuotaNome(NomeCategoria) + "]";
                string query = " SELECT PathFile, IdCampo, CodiceDitta, [Data scadenza certificato] as dtScadenza  FROM " + tabProspettiva + " WHERE (FirmaDigitale=N'N')    AND (       [Data scadenza certificato] = CONVERT(DATETIME, '2099-12-31 00:00:00', 102)        OR [Data scadenza certificato] IS NULL        )   AND CHARINDEX('.xml', PathFile) > 0";
                dt = TnetSql.ExecuteReader(query);

                return ret;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }


        }
        /// <summary>
        /// Writes the expiry to the row with the given IdCampo and CodiceDitta. A value that is
        /// neither null nor the far-future placeholder takes that row out of both queries above.
        /// </summary>
        public static bool UpdateDataScadenzaCertificato(object CodiceDitta, object NomeCategoria, object IdCampo, object datascadenza, ref string Errore)
        {
            try
            {
                bool ret = true;
                string tabProspettiva = "   [" + ClsStrutture.Prefisso.DATIDINAMICI + QuotaNome(Convert.ToString(NomeCategoria)) + "]";

                string query = "Update " + tabProspettiva + " set [Data scadenza certificato] =@datascadenza where IdCampo=@IdCampo and CodiceDitta=@CodiceDitta";
                SqlCommand cmd = new SqlCommand
                {
                    CommandText = query
                };


                // The object is sent as DateTime; if it cannot be converted, execution throws and
                // the catch reports it through Errore.
                SqlParameter paramdatascadenza = new SqlParameter("@datascadenza", datascadenza);
                paramdatascadenza.SqlDbType = SqlDbType.DateTime;
                cmd.Parameters.Add(paramdatascadenza);

                SqlParameter paramIdCampo = new SqlParameter("@IdCampo", IdCampo);
                paramIdCampo.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(paramIdCampo);


                SqlParameter paramcodiceDitta = new SqlParameter("@CodiceDitta", CodiceDitta);
                paramcodiceDitta.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(paramcodiceDitta);
                // The UPDATE runs through ExecuteReader and its result is ignored, so true means
                // only that nothing threw, not that a row changed.
                TnetSql.ExecuteReader(cmd);

                return ret;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }


        }


        /// <summary>
        /// Sets FirmaDigitale on the row with the given IdCampo and CodiceDitta, reporting errors
        /// through Errore the same way UpdateDataScadenzaCertificato does.
        /// </summary>
        public static bool UpdateFlagFirmaDigitaleXml(object CodiceDitta, object NomeCategoria, object IdCampo, object firmaDigitale, ref string Errore)
        {
            try
            {
                bool ret = true;
                string tabProspettiva = "[" + ClsStrutture.Prefisso.DATIDINAMICI + QuotaNome(Convert.ToString(NomeCategoria)) + "]";

                string query = "UPDATE " + tabProspettiva + " SET [FirmaDigitale]=@firmaDigitale WHERE IdCampo=@IdCampo and CodiceDitta=@CodiceDitta";
                SqlCommand cmd = new SqlCommand
                {
                    CommandText = query
                };


                SqlParameter paramfirmaDigitale = new SqlParameter("@firmaDigitale", firmaDigitale);
                paramfirmaDigitale.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(paramfirmaDigitale);

                SqlParameter paramIdCampo = new SqlParameter("@IdCampo", IdCampo);
                paramIdCampo.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(paramIdCampo);


                SqlParameter paramcodiceDitta = new SqlParameter("@CodiceDitta", CodiceDitta);
                paramcodiceDitta.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(paramcodiceDitta);
                // As with the expiry update, true is returned even when no row has that IdCampo
                // and CodiceDitta.
                TnetSql.ExecuteReader(cmd);

                return ret;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }


        }


    }
}
