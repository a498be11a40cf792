/*
 * Static data-access helpers for per-category document tables. Each table is named by a fixed
 * prefix plus the category description that TestataProspettiva.GetByPk returns. The methods build
 * SQL text and run it through TnetSql: ExecuteReader returns a DataTable, ExecuteNonQuery runs
 * single statements and ExecuteTransaction runs a queued command collection. Most methods turn
 * exceptions into false, an empty result or their input value, but the search and permission
 * methods let errors propagate. Revisions are tracked with [Padre Revisione], [Ultima
 * Revisione]='S' and [Numero Revisione]. Searches join a filter clause from CostruisciFiltri with
 * a visibility clause from EstraiWhereVisibilitaEstesa.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;


namespace Lanveren.Model.DB
{
    public static partial class EntityDinamica
    {


        /// <summary>
        /// Returns the IdCampo of every row of the company that shares a [Padre Revisione] with any
        /// id in the comma-separated input, formatted as a parenthesised list. For example, input
        /// "5", where ids 5 and 9 share one parent, gives "(5 , 9)" in the order the query returns
        /// them. An unknown category, a non-numeric item, no rows or any exception returns the
        /// input unchanged.
        /// </summary>
        public static string GetIdCampoStessoPadre(string Codditta, int idCategoria, string ElencoIdCampoOrigine)
        {
            try
            {
                TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(idCategoria);
                if (testataProspettiva == null)
                {
                    return ElencoIdCampoOrigine;
                }
                string Nometabella = "  FROM [" + ClsStrutture.Prefisso.P_.ToString() + testataProspettiva.Descrizione + "]";
                string strWhere = string.Empty;


                SqlCommand command = new SqlCommand();
                // A null input becomes an empty string, and Split then yields one empty item that
                // fails TryParse. Null or empty input is therefore returned as it came.
                string[] partiElenco = (ElencoIdCampoOrigine ?? string.Empty).Split(',');
                List<string> nomiParametri = new List<string>();
                for (int i = 0; i < partiElenco.Length; i++)
                {
                    int idCampo;
                    if (!int.TryParse(partiElenco[i].Trim(), out idCampo))
                    {
                        return ElencoIdCampoOrigine;
                    }
                    // Each id gets its own int parameter (@idCampo0, @idCampo1, …), so the IN list
                    // holds only parameter names and never the raw input text.
                    string nomeParametro = "@idCampo" + i.ToString();
                    command.Parameters.Add(new SqlParameter(nomeParametro, idCampo) { SqlDbType = SqlDbType.Int });
                    nomiParametri.Add(nomeParametro);
                }

                // The inner subquery collects the parent ids of the given documents with no
                // company filter. The outer query then keeps only rows of the requested company.
                string sql = "select distinct IdCampo " + Nometabella
              + " where[CodiceDitta] =@codDitta and [Padre Revisione]  in (SELECT distinct  [Padre Revisione] " + Nometabella + "  where IdCampo in (" + string.Join(",", nomiParametri.ToArray()) + ") )";


                command.CommandText = sql;
                command.Parameters.AddWithValue("@codDitta", Codditta ?? string.Empty);

                DataTable dt = TnetSql.ExecuteReader(command);

                if (dt != null && dt.Rows.Count > 0)
                {
                    // Each row carries the single IdCampo column, so the inner join yields one
                    // value per row and the outer join gives "5 , 9".
                    string s = string.Join(" , ", dt.Rows.OfType<DataRow>().Select(x => string.Join(" , ", x.ItemArray)));

                    // If the joined text is empty, the caller gets the original input back instead
                    // of "()".
                    if (s != string.Empty)
                    {
                        s = "(" + s + ")";
                    }

                    else
                    {
                        s = ElencoIdCampoOrigine;
                    }
                    return s;


                }


                return ElencoIdCampoOrigine;

            }
            catch
            {
                return ElencoIdCampoOrigine;
            }


        }






        /// <summary>
        /// Returns true when any of the listed document ids of the category appears in a lot body
        /// row joined to its lot header. The Stato column is read, but only the row count decides
        /// the result. An empty list leaves the IN list without values, SQL Server rejects it, and
        /// the catch returns false.
        /// </summary>
        public static bool chkIsInlotto(List<int> listaDocumenti, int codcategoria)
        {
            try
            {
                SqlCommand cmd = new SqlCommand();

                DataTable dt = TnetSql.ExecuteReader(" SELECT AS_Lotti_Testata.Codice,  AS_Lotti_Testata.Stato   FROM   AS_Lotti_Corpo INNER JOIN                  AS_Lotti_Testata ON AS_Lotti_Corpo.CodLotto = AS_Lotti_Testata.Codice  WHERE (AS_Lotti_Corpo.CodCategoria = " + codcategoria.ToString() + ") AND(AS_Lotti_Corpo.CodCampo  in  (" + string.Join(",", listaDocumenti.Select(x => x.ToString()).ToArray()) + " ) )");
                if (dt != null && dt.Rows.Count > 0)
                {
                    return true;
                }
                return false;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Returns true when at least one listed document is the latest revision and carries
        /// FirmaDigitale='S'. An unresolved category name, no matching rows or an exception all
        /// give false.
        /// </summary>
        public static bool chkFirmati(List<int> listaDocumenti, int codcategoria)
        {
            try
            {
                string NomeTabella = TrovaNomeCategoria(codcategoria);
                if (NomeTabella != "")
                {
                    SqlCommand cmd = new SqlCommand();

                    DataTable dt = TnetSql.ExecuteReader(" select [IdCampo] from   [P_" + NomeTabella + "] Where   [IdCampo] in  (" + string.Join(",", listaDocumenti.Select(x => x.ToString()).ToArray()) + " )  and   [Ultima Revisione]='S' and   [FirmaDigitale]='S'");
                    if (dt != null && dt.Rows.Count > 0)
                    {
                        return true;
                    }

                }

                return false;

            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// For each category key, keeps only the ids whose row is the latest revision. Categories
        /// with an unresolved name or no matching rows are left out of the result. One exception
        /// anywhere discards the entries already gathered and returns an empty dictionary.
        /// </summary>
        public static Dictionary<int, List<int>> GetVersioneAttiva(Dictionary<int, List<int>> listaDocumentiCompleta)
        {
            try
            {

                Dictionary<int, List<int>> listaDocumentiVersioneAttiva = new Dictionary<int, List<int>>();
                foreach (var item in listaDocumentiCompleta)
                {
                    string NomeTabella = TrovaNomeCategoria(item.Key);
                    if (NomeTabella != "")
                    {
                        SqlCommand cmd = new SqlCommand();

                        DataTable dt = TnetSql.ExecuteReader(" select [IdCampo] from   [P_" + NomeTabella + "] Where   [IdCampo] in  (" + string.Join(",", item.Value.Select(x => x.ToString()).ToArray()) + " ) and   [Ultima Revisione]='S'");
                        if (dt != null && dt.Rows.Count > 0)
                        {

                            // Field<int> expects IdCampo to be a non-null int column. Any other
                            // type throws and ends in the empty-dictionary catch.
                            List<int> listat = dt.AsEnumerable().Select(row => row.Field<int>("IdCampo")).ToList();

                            listaDocumentiVersioneAttiva.Add(item.Key, listat);
                        }

                    }

                }


                return listaDocumentiVersioneAttiva;

            }
            catch
            {
                return new Dictionary<int, List<int>>();
            }
        }


        /// <summary>
        /// Returns true when the value is unique: no latest-revision row of the company holds the
        /// same value in the named column. Returns false on a duplicate, on an unresolved category
        /// and on any exception alike, so false does not by itself mean a duplicate exists.
        /// </summary>
        public static bool CheckCampoUnivocoDuplicato(int codiceCat, int iddocumento, string codiceditta, string NomeCampo, string TipoCampo, string valore)
        {
            try
            {
                string NomeTabella = TrovaNomeCategoria(codiceCat);
                if (NomeTabella == "")
                {
                    return false;
                }
                SqlCommand cmd = new SqlCommand();

                string sql = " select * from   [P_" + NomeTabella + "] Where [" + NomeCampo + "]=@ValoreCampo  and [CodiceDitta] =@codDitta ";
                sql += " AND  [Ultima Revisione]='S'";

                // When editing an existing document, its own row is excluded. For example, editing
                // document 12 with value "ABC", where only 12 already holds "ABC", finds zero rows
                // and returns true.
                if (iddocumento > 0)
                {
                    sql += " AND  [IdCampo]<>@idcampo"; cmd.Parameters.Add(new SqlParameter("@idcampo", iddocumento) { SqlDbType = SqlDbType.Int });
                }
                SqlParameter _param = new SqlParameter("@ValoreCampo", valore) { SqlDbType = SqlDbType.NVarChar };
                // TipoCampo picks the parameter type: "N" is Int, "V" is Float, "D" is DateTime,
                // and anything else keeps NVarChar. The string value is passed as-is and converted
                // when the command runs, so text that does not fit the chosen type throws and the
                // catch returns false.
                if (TipoCampo.Trim().ToUpper() == "N")
                {
                    _param = new SqlParameter("@ValoreCampo", valore) { SqlDbType = SqlDbType.Int };
                }
                if (TipoCampo.Trim().ToUpper() == "V")
                {
                    _param = new SqlParameter("@ValoreCampo", valore) { SqlDbType = SqlDbType.Float };
                }
                if (TipoCampo.Trim().ToUpper() == "D")
                {
                    _param = new SqlParameter("@ValoreCampo", valore) { SqlDbType = SqlDbType.DateTime };
                }



                cmd.Parameters.Add(_param);

                cmd.Parameters.AddWithValue("@codDitta", codiceditta);
                cmd.CommandText = sql;
                DataTable dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    return false;
                }
                return true;
            }
            catch
            {
                return false;
            }
        }


        /// <summary>
        /// Updates every row of the category table, for all companies. Each row becomes its own
        /// revision root and is flagged as the latest revision. Returns false only when the
        /// category name is not resolved or the update throws.
        /// </summary>
        public static bool ResetRevisionePadre(int codiceCat)
        {
            try
            {
                string NomeTabella = TrovaNomeCategoria(codiceCat);
                if (NomeTabella == "")
                {
                    return false;
                }
                TnetSql.ExecuteNonQuery(" update  [P_" + NomeTabella + "] Set [Ultima Revisione]='S' , [Padre Revisione] = [IdCampo]");

                return true;
            }
            catch
            {
                return false;
            }
        }


        /// <summary>
        /// Inserts one row into LogOutlookAddin. A SqlException is rethrown as a plain Exception
        /// that keeps the message and the original as inner exception. Other exception types
        /// propagate unchanged.
        /// </summary>
        public static void LogOutlook(string emailID, string utente, string ditta, DateTime dataCreazione, string pathCartellaTemp, string parametri, string tipoArch, string nomeFile, string datiEmail, bool elaborazione)
        {
            using (SqlCommand updateWorkRow = new SqlCommand("INSERT INTO [LogOutlookAddin] (Email_ID, Utente, Ditta, DataCreazione, PathCartellaTemp, Parametri, TipoArchiviazione, NomeFile, DatiEmail, Elaborazione) VALUES (@emailID, @utente, @ditta, @dataCreazione, @pathCartellaTemp, @parametri, @tipoArchiviazione, @nomeFile, @datiEmail, @elaborazione) "))
            {
                updateWorkRow.Parameters.AddWithValue("@emailID", emailID);
                updateWorkRow.Parameters.AddWithValue("@utente", utente);
                updateWorkRow.Parameters.AddWithValue("@ditta", ditta);
                updateWorkRow.Parameters.AddWithValue("@dataCreazione", dataCreazione);
                updateWorkRow.Parameters.AddWithValue("@pathCartellaTemp", pathCartellaTemp);
                updateWorkRow.Parameters.AddWithValue("@parametri", parametri);
                updateWorkRow.Parameters.AddWithValue("@tipoArchiviazione", tipoArch);
                updateWorkRow.Parameters.AddWithValue("@nomeFile", nomeFile);
                updateWorkRow.Parameters.AddWithValue("@datiEmail", datiEmail);
                updateWorkRow.Parameters.AddWithValue("@elaborazione", Convert.ToBoolean(elaborazione));
                try
                {
                    TnetSql.ExecuteNonQuery(updateWorkRow);

                }
                catch (SqlException e)
                {
                    throw new Exception(e.Message, e);
                }
            }
        }

        /// <summary>
        /// Deletes a document and its linked rows by queuing commands and running them together
        /// with ExecuteTransaction. The linked rows are folder entries, multi-file links, the
        /// optional lot entry, saved-document rows, visibility rows, the previous revision's flag,
        /// the document row and recent-document rows. Returns false with the message in errore on
        /// failure.
        /// </summary>
        public static bool EseguiCancellazioneDocumento(bool isUtenteAmministratore, string login, string codiceDitta, string nomeCategoria, int idCategoria, int idDocumento, int codLottoAssociato, out string errore)
        {

            errore = string.Empty;
            bool ret = true;

            TnetSqlCommandCollection cmdCollection = new TnetSqlCommandCollection();


            try
            {
                SqlCommand cmd = new SqlCommand();
                // The numeric ids are concatenated into the text, while the company code always
                // goes through @codDitta.
                cmd = new SqlCommand("DELETE FROM Fascicoli_Corpo WHERE CodProspettiva=" + idCategoria.ToString() + " AND ChiaveProspettiva=" + idDocumento.ToString() + " AND CodiceDitta=@codDitta");
                cmd.Parameters.AddWithValue("@codDitta", codiceDitta ?? string.Empty);
                cmdCollection.AddCommand(cmd);

                SqlCommand cmd2 = new SqlCommand();
                cmd2 = new SqlCommand("DELETE FROM MultiFile_Associazione WHERE CodiceCategoria=" + idCategoria.ToString() + " AND CodCampoCategoria=" + idDocumento.ToString() + " AND CodiceDittaCategoria =@codDitta");
                cmd2.Parameters.AddWithValue("@codDitta", codiceDitta ?? string.Empty);
                cmdCollection.AddCommand(cmd2);

                SqlCommand cmd3 = new SqlCommand();
                // Lot removal is queued only when the document belongs to a lot (code > 0).
                // TogliRecordDaLotto supplies the command and may refuse.
                if (codLottoAssociato > 0)
                {
                    if (!QueryCustom.TogliRecordDaLotto(idCategoria, idDocumento, codLottoAssociato, isUtenteAmministratore, login, codiceDitta, out cmd3, out errore))
                    {

                        // The early return happens before ExecuteTransaction, so no queued delete
                        // has run. errore holds the message from TogliRecordDaLotto.
                        return false;
                    }
                    cmdCollection.AddCommand(cmd3);
                }
                SqlCommand cmd4 = new SqlCommand();
                cmd4 = new SqlCommand("DELETE FROM BUS_SalvataggioDoc WHERE CodiceCategoria=" + idCategoria.ToString() + " AND ChiaveRecordCategoria=" + idDocumento.ToString());
                cmdCollection.AddCommand(cmd4);

                SqlCommand cmd5 = new SqlCommand();
                // Finds the highest-numbered revision that shares the deleted document's parent
                // and is not the latest. This works only while the deleted row is still flagged
                // latest, so this command must stay queued before the row delete. If such a
                // revision exists, visibility rows move to it; any rows left for the deleted id
                // are then removed. Example: deleting id 30, revision 3 of parent 10, with
                // revision 2 being id 25, moves the visibility rows from 30 to 25.
                cmd5 = new SqlCommand(" Declare @codUpdateDocumentiVisione as integer SELECT  @codUpdateDocumentiVisione=idcampo FROM    [P_" + nomeCategoria + "]  where  [CodiceDitta]=@codDitta AND [IdCampo] in (  Select top (1)   [IdCampo] from    [P_" + nomeCategoria + "]  where   [Padre Revisione] in ( Select  [Padre Revisione]  from    [P_" + nomeCategoria + "]  where   [IdCampo]=" + idDocumento.ToString() + " AND  [CodiceDitta]=@codDitta AND  [Ultima Revisione]='S' ) AND  [Ultima Revisione]<>'S'  AND  [CodiceDitta]=@codDitta   order by [Numero Revisione] desc) "
                      + " IF   ( @codUpdateDocumentiVisione>0) "
                      + " bEGIN  "
                      + "	update DocumentiVisione set idcampo=@codUpdateDocumentiVisione "
                      + "		where    [CodiceDitta]=@codDitta"
                      + "		and [IdCampo]=" + idDocumento.ToString()
                      + "		and [CodiceCategoria]=" + idCategoria.ToString()
                      + "	eND   "
                      + "	  DELETE DocumentiVisione "
                      + "	  where    [CodiceDitta]=@codDitta"
                      + "		and [IdCampo]=" + idDocumento.ToString()
                      + "		and [CodiceCategoria]=" + idCategoria.ToString() + "  ");
                cmd5.Parameters.AddWithValue("@codDitta", codiceDitta ?? string.Empty);
                cmdCollection.AddCommand(cmd5);

                SqlCommand cmd6 = new SqlCommand();
                // Uses the same subquery as the previous command to mark that prior revision as
                // latest, so the chain keeps a current revision once the next command deletes the
                // document. In the example, id 25 becomes 'S'. If the deleted row was not the
                // latest, the subquery matches nothing and no row changes.
                cmd6 = new SqlCommand(
                  " update  [P_" + nomeCategoria + "] Set [Ultima Revisione]='S' where  [CodiceDitta]=@codDitta AND [IdCampo] in (  Select top (1)   [IdCampo] from    [P_" + nomeCategoria + "]  where   [Padre Revisione] in ( Select  [Padre Revisione]  from    [P_" + nomeCategoria + "]  where   [IdCampo]=" + idDocumento.ToString() + " AND  [CodiceDitta]=@codDitta AND  [Ultima Revisione]='S' ) AND  [Ultima Revisione]<>'S'  AND  [CodiceDitta]=@codDitta   order by [Numero Revisione] desc) ");
                cmd6.Parameters.AddWithValue("@codDitta", codiceDitta ?? string.Empty);
                cmdCollection.AddCommand(cmd6);

                SqlCommand cmd7 = new SqlCommand();
                cmd7 = new SqlCommand("DELETE FROM [P_" + nomeCategoria + "] WHERE [IdCampo]=" + idDocumento.ToString() + " AND CodiceDitta=@codDitta");
                cmd7.Parameters.AddWithValue("@codDitta", codiceDitta ?? string.Empty);
                cmdCollection.AddCommand(cmd7);

                SqlCommand cmd8 = new SqlCommand();
                cmd8 = new SqlCommand("DELETE FROM  FW_DocumentiRecenti WHERE [IdCampo]=" + idDocumento.ToString() + " AND [CodiceCategoria]=" + idCategoria.ToString() + " AND [CodiceDitta]=@codDitta");
                cmd8.Parameters.AddWithValue("@codDitta", codiceDitta ?? string.Empty);
                cmdCollection.AddCommand(cmd8);

                // The commands run in the order they were added. Any exception from here or from
                // building them is caught below, and its message is returned through errore.
                TnetSql.ExecuteTransaction(cmdCollection);


            }
            catch (Exception e)
            {
                ret = false;
                errore = e.Message;
            }
            return ret;




        }
        /// <summary>
        /// Resolves the category description that follows the "P_" prefix in the table name.
        /// Returns an empty string for a missing category or an exception, and callers test for ""
        /// to stop early.
        /// </summary>
        public static string TrovaNomeCategoria(int codiceCategoria)
        {
            try
            {

                TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(codiceCategoria);
                if (testataProspettiva != null)
                {

                    return testataProspettiva.Descrizione;

                }

                return string.Empty;


            }
            catch
            {

                return string.Empty;

            }

        }


        /// <summary>
        /// True only when the category's DocumentiCriptati flag is exactly "S". A missing category
        /// or an exception gives false.
        /// </summary>
        public static bool bcategoriaCategoriaCriptata(int codiceCategoria)
        {
            try
            {

                TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(codiceCategoria);
                if (testataProspettiva != null)
                {

                    return testataProspettiva.DocumentiCriptati == "S";

                }

                return false;


            }
            catch
            {

                return false;

            }
        }
        /// <summary>
        /// Loads every row of the category table whose [Documento Criptato] flag matches bCriptati.
        /// bCategoriaTrovata turns false only for a missing category. After an exception it stays
        /// true, while error gets the full exception text and the table is set to null.
        /// </summary>
        public static bool GetByCripto(bool bCriptati, int codiceCategoria, ref DataTable dtElencoRecord, ref string error, out bool bCategoriaTrovata)
        {
            bCategoriaTrovata = true;
            try
            {
                TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(codiceCategoria);
                if (testataProspettiva == null)
                {
                    bCategoriaTrovata = false;
                    return false;
                }
                string sql = "SELECT * FROM [" + ClsStrutture.Prefisso.P_.ToString() + testataProspettiva.Descrizione + "] ";
                if (bCriptati)
                    sql += " where[Documento Criptato] = 'S'";
                else
                    sql += " where[Documento Criptato] = 'N'";

                dtElencoRecord = TnetSql.ExecuteReader(sql);
                return true;
            }
            catch (Exception ex)
            {
                error = ex.ToString();
                dtElencoRecord = null;
                return false;
            }


        }
        /// <summary>
        /// Sets PathFile and the encryption flag of one document of the company. The call returns
        /// true even when no row matched the id and company. bGdprCategoriaNonTrovata is true only
        /// when the category itself is missing.
        /// </summary>
        public static bool SetFileCriptatoDecriptato(bool bCripta, string codDitta, int codiceCategoria, int iddocumento, string pathfile, ref string error, out bool bGdprCategoriaNonTrovata)
        {
            bGdprCategoriaNonTrovata = false;
            try
            {
                TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(codiceCategoria);
                if (testataProspettiva == null)
                {
                    bGdprCategoriaNonTrovata = true;
                    return false;
                }

                string sql = " update [" + ClsStrutture.Prefisso.P_.ToString() + testataProspettiva.Descrizione + "] ";
                sql = sql + " set[PathFile] =@pathFile      ,";
                if (bCripta)
                    sql += "   [Documento Criptato] = 'S' ";
                else
                    sql += "   [Documento Criptato] = 'N' ";
                sql = sql + " WHERE  IdCampo =" + iddocumento.ToString() + " and CodiceDitta=@codDitta";
                SqlCommand cmd = new SqlCommand(sql);
                cmd.Parameters.AddWithValue("@pathFile", pathfile ?? string.Empty);
                cmd.Parameters.AddWithValue("@codDitta", codDitta ?? string.Empty);
                TnetSql.ExecuteNonQuery(cmd);
                return true;
            }
            catch (Exception ex)
            {
                error = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Starts a chain of overloads. This one supplies an empty ordering string, the next
        /// supplies " AND " as the filter joiner, and the seven-argument one passes true as the
        /// last argument of the eight-argument overload.
        /// </summary>
        public static List<int> GetListaIdDoc(bool bVisibile, string login, string codDitta, int idCategoria, List<ClsFiltroGenerico> lstFiltri = null)
        {
            return GetListaIdDoc(bVisibile, login, codDitta, idCategoria, lstFiltri, string.Empty);
        }

        public static List<int> GetListaIdDoc(bool bVisibile, string login, string codDitta, int idCategoria, List<ClsFiltroGenerico> lstFiltri, string campiOrdinamento)
        {
            return GetListaIdDoc(bVisibile, login, codDitta, idCategoria, lstFiltri, campiOrdinamento, " AND ");

        }

        /// <summary>
        /// torna numeri dei record risultanti da una combinazione del filtro principale e filtri rapidi dell'interfaccia
        /// </summary>
        public static int GetValoriCount(int idCategoria, List<ClsFiltroGenerico> lstFiltri, string TipoFiltroAndOR, bool bVisibile, string login)
        {

            string sql = string.Empty;

            string select = "SELECT isnull(Count(IdCampo),0) ";

            TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(idCategoria);
            if (testataProspettiva == null)
            {
                // -1 marks an unknown category, which keeps it distinct from a valid count of 0.
                return -1;
            }

            string Nometabella = "  FROM [" + ClsStrutture.Prefisso.P_.ToString() + testataProspettiva.Descrizione + "]";
            string strWhere = string.Empty;
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                // CostruisciFiltri is expected to return text that carries its own WHERE, because
                // the code below adds only AND when that text is non-empty.
                strWhere = CostruisciFiltri(lstFiltri, TipoFiltroAndOR);
            }


            sql = select + Nometabella + strWhere;

            string strWhereVisibilita = "";
            // bVisibile true skips the visibility clause and counts all matching rows. An empty
            // company code is passed to the visibility builder.
            if (!bVisibile)
            {
                strWhereVisibilita = EstraiWhereVisibilitaEstesa(login, idCategoria, "");
            }
            if (!string.IsNullOrEmpty(strWhereVisibilita))
            {
                if (!string.IsNullOrEmpty(strWhere))
                {
                    sql += " AND ";
                }
                else
                {
                    sql += " WHERE ";
                }
                sql += "(" + strWhereVisibilita + ")";
            }


            DataTable dt = TnetSql.ExecuteReader(sql);

            // Reads the single count cell. There is no try/catch here, so database errors reach
            // the caller.
            return Convert.ToInt32(dt.Rows[0][0].ToString());
        }

        /// <summary>
        /// Same filter and visibility assembly as GetValoriCount, but it returns rows. TOP n is
        /// added only for top &gt; 0, and the columns come from the category structure.
        /// </summary>
        public static DataTable GetValoriSelect(int idCategoria, List<ClsFiltroGenerico> lstFiltri, string TipoFiltroAndOR, int top, bool bVisibile, string login)
        {


            TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(idCategoria);
            if (testataProspettiva == null)
            {
                return new DataTable();
            }

            string sql = string.Empty;
            string select = "SELECT ";
            if (top > 0)
            {
                select += " TOP " + top.ToString() + " ";
            }

            // estraggo i campi che devono essere visibili
            List<StrutturaProspettive> lstCampiVisibili = StrutturaProspettive.GetByCodice(idCategoria).FindAll(x => x.Visibile == "S" && x.NascondiAdUtente != "S");
            // Each visible field is renamed to its description. For example, Nome "Campo1" with
            // Descrizione "Cliente" becomes "[Campo1] as [Cliente]".
            string strApiceCampiSelect = string.Join(" , ", lstCampiVisibili.Select(x => "[" + x.Nome + "] as [" + x.Descrizione + "]").ToArray());
            if (strApiceCampiSelect != string.Empty)
            {
                // At this point select holds only "SELECT " and an optional TOP n, so IdCampo is
                // always put ahead of the aliased fields.
                if (!select.Contains("IdCampo"))
                {
                    select += "IdCampo , ";
                }
                select += "  " + strApiceCampiSelect + " ";
            }
            else
            {
                // With no visible fields defined, every column is returned under its own name.
                select += " * ";
            }

            string Nometabella = "  FROM [" + ClsStrutture.Prefisso.P_.ToString() + testataProspettiva.Descrizione + "]";
            string strWhere = string.Empty;
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                strWhere = CostruisciFiltri(lstFiltri, TipoFiltroAndOR);
            }

            sql = select + Nometabella + strWhere;



            string strWhereVisibilita = "";
            if (!bVisibile)
            {
                strWhereVisibilita = EstraiWhereVisibilitaEstesa(login, idCategoria, "");
            }
            if (!string.IsNullOrEmpty(strWhereVisibilita))
            {
                if (!string.IsNullOrEmpty(strWhere))
                {
                    sql += " AND ";
                }
                else
                {
                    sql += " WHERE ";
                }
                sql += "(" + strWhereVisibilita + ")";
            }

            // No exception handling here, so errors propagate to the caller.
            DataTable dt = TnetSql.ExecuteReader(sql);

            return dt;

        }
        /// <summary>
        /// Metodo che ritorna tutto il dataTable dei documenti ricercati
        /// </summary>
        public static DataTable GetRecordRicercaEstesa(int idCategoria, List<ClsFiltroGenerico> lstFiltri, string TipoFiltroAndOR, int top, bool bVisibile, string login)
        {
            

            TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(idCategoria);
            if (testataProspettiva == null)
            {
                return new DataTable();
            }

            string sql = string.Empty;
            string select = "SELECT ";
            if (top > 0)
            {
                select += " TOP " + top.ToString() + " ";
            }

            // estraggo i campi che devono essere visibili
            List<StrutturaProspettive> lstCampiVisibili = StrutturaProspettive.GetByCodice(idCategoria).FindAll(x => x.Visibile == "S" && x.NascondiAdUtente != "S" || x.Nome == "PathFile");
            string strApiceCampiSelect = string.Join(" , ", lstCampiVisibili.Select(x => "[" + x.Nome + "] as [" + x.Descrizione + "]").ToArray());
            if (strApiceCampiSelect != string.Empty)
            {
                if (!select.Contains("IdCampo"))
                {
                    select += "IdCampo , ";
                }
                select += "  " + strApiceCampiSelect + " ";
            }
            else
            {
                select += " * ";
            }

            string Nometabella = "  FROM [" + ClsStrutture.Prefisso.P_.ToString() + testataProspettiva.Descrizione + "]";
            string strWhere = string.Empty;
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                strWhere = CostruisciFiltri(lstFiltri, TipoFiltroAndOR);
            }

            sql = select + Nometabella + strWhere;



            string strWhereVisibilita = "";
            if (!bVisibile)
            {
                strWhereVisibilita = EstraiWhereVisibilitaEstesa(login, idCategoria, "");
            }
            if (!string.IsNullOrEmpty(strWhereVisibilita))
            {
                if (!string.IsNullOrEmpty(strWhere))
                {
                    sql += " AND ";
                }
                else
                {
                    sql += " WHERE ";
                }
                sql += "(" + strWhereVisibilita + ")";
            }

            // inserisco l' ordinamento
            sql += "  order by [DataUltimaModifica] desc ";


            DataTable dt = TnetSql.ExecuteReader(sql);

            return dt;

        }


        /// <summary>
        /// Supplies true as the last argument and passes everything else through unchanged.
        /// </summary>
        public static List<int> GetListaIdDoc(bool bVisibile, string login, string codDitta, int idCategoria, List<ClsFiltroGenerico> lstFiltri, string campiOrdinamento, string TipoFiltroAndOR)
        {
            return GetListaIdDoc(bVisibile, login, codDitta, idCategoria, lstFiltri, campiOrdinamento, TipoFiltroAndOR, true);
        }

        /// <summary>
        /// Tries the levels from highest to lowest: FullControl, then ModificaSenzaCancella, then
        /// SoloLettura. For each level it runs the document query with that level's visibility
        /// clause, and the first clause that matches wins. An explicit FullControl assignment from
        /// DocumentiVisione lifts a lower match to FullControl. When no clause matches, any
        /// explicit assignment is returned, otherwise Nessuno. A missing category leaves
        /// testataProspettiva null, and the Descrizione access throws because there is no catch.
        /// </summary>
        public static ClsStrutture.enumPermessi GetPermessoEsteso(string login, string Ditta, int idCategoria, int idDocumento)
        {
            // Explicit per-document permission for this user. It can upgrade a clause match or
            // stand in for one when none matches.
            ClsStrutture.enumPermessi permessoEsistente = DocumentiVisione.DocumentoAssegnatoPermesso(login, Ditta, idCategoria, idDocumento);

            TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(idCategoria);

            List<StrutturaProspettive> lstStrutture = StrutturaProspettive.GetByCodice(idCategoria);

            ClsStrutture.enumPermessi permesso = ClsStrutture.enumPermessi.Nessuno;
            string strWhere = string.Empty;
            // costruisco il from
            string Nometabella = "SELECT IdCampo "
              + "  FROM [" + ClsStrutture.Prefisso.P_.ToString() + testataProspettiva.Descrizione + "] WHERE idCampo=" + idDocumento.ToString();


            // partiamo dal controllo se disponiamo di piena visibilità
            string strWhereFullControl = EstraiWhereVisibilitaEstesa(login, idCategoria, Ditta, true, ClsStrutture.enumPermessi.FullControl);
            if (!string.IsNullOrEmpty(strWhereFullControl))
            {
                // torno la select
                DataTable dtt = TnetSql.ExecuteReader(Nometabella + "  AND  " + strWhereFullControl);
                if (dtt != null && dtt.Rows.Count > 0)
                {
                    return ClsStrutture.enumPermessi.FullControl;
                }
            }
            // cercherò ora le visibilità in modifica
            strWhereFullControl = EstraiWhereVisibilitaEstesa(login, idCategoria, Ditta, true, ClsStrutture.enumPermessi.ModificaSenzaCancella);
            if (!string.IsNullOrEmpty(strWhereFullControl))
            {
                // torno la select
                DataTable dtt = TnetSql.ExecuteReader(Nometabella + "  AND  " + strWhereFullControl);
                // Example: the edit clause matches and the explicit permission is SoloLettura, so
                // the result is ModificaSenzaCancella.
                if (dtt != null && dtt.Rows.Count > 0)
                {
                    if (permessoEsistente == ClsStrutture.enumPermessi.FullControl) return ClsStrutture.enumPermessi.FullControl;
                    else
                        return ClsStrutture.enumPermessi.ModificaSenzaCancella;
                }
            }

            // cercherò ora le visibilità in lettura
            strWhereFullControl = EstraiWhereVisibilitaEstesa(login, idCategoria, Ditta, true, ClsStrutture.enumPermessi.SoloLettura);
            if (!string.IsNullOrEmpty(strWhereFullControl))
            {
                // torno la select
                DataTable dtt = TnetSql.ExecuteReader(Nometabella + "  AND  " + strWhereFullControl);
                if (dtt != null && dtt.Rows.Count > 0)
                {
                    if (permessoEsistente == ClsStrutture.enumPermessi.FullControl) return ClsStrutture.enumPermessi.FullControl;
                    else
                        return ClsStrutture.enumPermessi.SoloLettura;
                }
            }
            // Example: no clause matches and the explicit permission is SoloLettura, so
            // SoloLettura is returned.
            if (permessoEsistente != ClsStrutture.enumPermessi.Nessuno) return permessoEsistente;

            // se non è stato trovato returno nessun permesso      
            return permesso;
        }

        /// <summary>
        /// Loads documents of a category. The first column of each row in dtCampiSelect is a column
        /// expression, and these are joined with commas, falling back to * when none are given. A
        /// missing category makes Descrizione throw, and the catch returns false.
        /// </summary>
        public static bool GetAllDocInCategoria(int idCategoria, int idaybefore, DataTable dtCampiSelect, ref DataTable dtdocumenti, ref string strErrore)
        {
            try
            {
                dtdocumenti = new DataTable();

                TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(idCategoria);
                string campi = "";
                if (dtCampiSelect != null && dtCampiSelect.Rows.Count > 0)
                {
                    foreach (DataRow dr in dtCampiSelect.Rows)
                    {
                        if (campi != "")
                            campi += ",";
                        campi += dr[0].ToString();
                    }
                }

                if (campi == "")
                    campi = "*";

                string sql = "SELECT " + campi + " FROM [" + ClsStrutture.Prefisso.P_.ToString() + testataProspettiva.Descrizione + "]";
                // Only for idaybefore > 0 are the rows limited to latest revisions changed within
                // that many days. For example, 7 keeps rows whose DATEDIFF in days is at most 7; 0
                // or less returns every row and every revision.
                if (idaybefore > 0)
                {
                    sql = sql + "where DATEDIFF(day, DataUltimaModifica, GETDATE())<= " + idaybefore.ToString();
                    sql = sql + " and [Ultima Revisione]='S' ";
                }


                dtdocumenti = TnetSql.ExecuteReader(sql);




                return true;
            }
            catch (Exception ex)
            {
                // The exception text is appended to strErrore rather than replacing it, so
                // messages build up across calls that share the same string.
                strErrore = strErrore + ex.ToString();
                return false;
            }



        }


        /// <summary>
        /// Uses GetListaIdDoc to get the ids that pass the filters (and the visibility rules when
        /// bVisibile is false), then loads all columns for those ids. No ids gives true with an
        /// empty table.
        /// </summary>
        public static bool GetDataTableDocumenti(bool bVisibile, string login, string codDitta, int idCategoria, List<ClsFiltroGenerico> lstFiltri, ref DataTable dtdocumenti, ref string strErrore)
        {
            try
            {
                dtdocumenti = new DataTable();
                List<int> lstDocumenti = GetListaIdDoc(bVisibile, login, codDitta, idCategoria, lstFiltri, string.Empty, " AND ", true);
                if (lstDocumenti != null && lstDocumenti.Count > 0)
                {
                    TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(idCategoria);

                    List<StrutturaProspettive> lstCampi = StrutturaProspettive.GetByCodice(idCategoria);

                    string lstDoc = string.Join(",", lstDocumenti.Select(i => i.ToString()).ToArray());

                    string sql = "SELECT * FROM [" + ClsStrutture.Prefisso.P_.ToString() + testataProspettiva.Descrizione + "] WHERE idcampo IN (" + lstDoc + ")";
                    dtdocumenti = TnetSql.ExecuteReader(sql);
                }
                return true;
            }
            catch (Exception ex)
            {
                strErrore = strErrore + ex.ToString();
                return false;
            }




        }


    }
}
