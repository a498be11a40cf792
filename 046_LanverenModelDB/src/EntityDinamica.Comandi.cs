/*
 * Builds and runs the SQL that reads and writes user-defined tables. Base tables carry the T_
 * prefix and take their name from a Tabelle record; categories carry the P_ prefix and take theirs
 * from a TestataProspettiva record. Private builders turn a list of field values into an
 * SqlCommand, and public wrappers pass that command to TnetSql.ExecuteNonQuery or ExecuteReader.
 * Identifiers are wrapped by QuotaNomeOggetto, and GetFormatParameterName derives each parameter
 * name from its field name, so the SQL text and the parameter collection use the same tokens. The
 * rest syncs e-invoice attributes, counts permissions and lots, and queries schemas, reporting
 * failure as false, -1, 0 or null.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    public static partial class EntityDinamica
    {
        #region Metodi privati

        /// <summary>
        /// Builds an INSERT for the T_ table named by the Tabelle record with code iCodice, adding
        /// one column and one parameter per entry of lstValori, in list order. When bTestEsistenza
        /// is true and at least one primary-key field has a value, the INSERT is wrapped in IF NOT
        /// EXISTS on those key columns, so an existing key makes the command do nothing. If no
        /// Tabelle record exists, the command is returned with no text.
        /// </summary>
        private static SqlCommand GetInsertCommandTabellaBase(int iCodice, List<ClsValoriCorpoTabellaBase> lstValori, bool bTestEsistenza)
        {
            SqlCommand cmd = new SqlCommand();
            ClsStrutture.Prefisso testa = ClsStrutture.Prefisso.T_;

            Tabelle rec = Tabelle.GetByPk(iCodice);

            string filtriPrimari = "";

            if (rec != null)
            {
                string nomeCampiInsert = string.Empty;
                string values = string.Empty;

                foreach (ClsValoriCorpoTabellaBase valori in lstValori)
                {

                    SqlParameter p;

                    // A null value becomes an untyped DBNull parameter, and it never enters the
                    // key filter, because the filter is built only in the non-null branch.
                    if (valori.Valore == null)
                    {
                        string nomecampo = "@" + GetFormatParameterName(valori.RecordCampiTabella.Nome);
                        values += " " + nomecampo + ",";

                        p = new SqlParameter(nomecampo, DBNull.Value);
                    }
                    else
                    {
                        string nomecampo = "@" + GetFormatParameterName(valori.RecordCampiTabella.Nome);
                        values += " " + nomecampo + ",";

                        // The field's type letter, upper-cased, picks the SqlDbType through
                        // GetSqlParameter.
                        p = GetSqlParameter(Tipo.GetTipoOperatoreByLettera(valori.RecordCampiTabella.Tipo.ToUpper()), nomecampo, valori.Valore);

                        // A field whose ChiavePrimaria is "S" adds "[Col] =  @Col" to the filter,
                        // joined with AND; two keys Codice and Ditta give "[Codice] =  @Codice AND
                        // [Ditta] =  @Ditta".
                        if (valori.RecordCampiTabella.ChiavePrimaria == "S")
                        {
                            if (!string.IsNullOrEmpty(filtriPrimari))
                            {
                                filtriPrimari += " AND ";
                            }
                            filtriPrimari += QuotaNomeOggetto(valori.RecordCampiTabella.Nome) + " =  " + nomecampo;
                        }

                    }

                    cmd.Parameters.Add(p);

                    // Columns are appended in the same loop as the values, so the nth column
                    // always lines up with the nth parameter.
                    nomeCampiInsert += QuotaNomeOggetto(valori.RecordCampiTabella.Nome) + ",";

                }
                cmd.CommandText = "";
                // The filter must be non-empty here, otherwise the IF NOT EXISTS would have an
                // empty WHERE clause.
                if ((bTestEsistenza) && (!string.IsNullOrEmpty(filtriPrimari)))
                {
                    cmd.CommandText = " IF NOT EXISTS(  select * from " + QuotaNomeOggetto(testa.ToString() + rec.Descrizione) + " ";
                    cmd.CommandText += " where " + filtriPrimari;
                    cmd.CommandText += " ) begin ";
                }
                // Running values through GetFormatParameterName again only strips the spaces,
                // because each name is already formatted; " @Codice, @Nome," becomes
                // "@Codice,@Nome," and TrimEnd drops the last comma.
                cmd.CommandText += " INSERT INTO " + QuotaNomeOggetto(testa.ToString() + rec.Descrizione) + "(" + nomeCampiInsert.TrimEnd(',') + ")  VALUES ( " + GetFormatParameterName(values).TrimEnd(',') + ")";
                if ((bTestEsistenza) && (!string.IsNullOrEmpty(filtriPrimari)))
                {
                    cmd.CommandText += " end";
                }
            }

            return cmd;

        }

        /// <summary>
        /// Costruisce l'sql di insert categoria
        /// </summary>
        /// <param name="iProgressivo"></param>
        /// <param name="iCodice"></param>
        /// <param name="lstValori"></param>
        private static SqlCommand GetInsertCommandCategorie(int iProgressivo, int iCodice, List<ClsValoriCorpoCategoria> lstValori)
        {
            SqlCommand cmd = new SqlCommand();
            ClsStrutture.Prefisso testa = ClsStrutture.Prefisso.P_;

            TestataProspettiva rec = TestataProspettiva.GetByPk(iCodice);

            if (rec != null)
            {
                string nomeCampiInsert = string.Empty;
                string values = string.Empty;

                foreach (ClsValoriCorpoCategoria valori in lstValori)
                {

                    SqlParameter p;

                    if (valori.Valore == null)
                    {
                        string nomecampo = "@" + GetFormatParameterName(valori.RecordStutturaProspettive.Nome);
                        values += " " + nomecampo + ",";

                        p = new SqlParameter(nomecampo, DBNull.Value);
                    }
                    else
                    {
                        string nomecampo = "@" + GetFormatParameterName(valori.RecordStutturaProspettive.Nome);
                        values += " " + nomecampo + ",";

                        p = GetSqlParameter(Tipo.GetTipoOperatoreByLettera(valori.RecordStutturaProspettive.Tipo.ToUpper()), nomecampo, valori.Valore);
                    }

                    cmd.Parameters.Add(p);

                    nomeCampiInsert += QuotaNomeOggetto(valori.RecordStutturaProspettive.Nome) + ",";
                }

                cmd.CommandText =
                    "INSERT INTO " + QuotaNomeOggetto(testa.ToString() + rec.Descrizione) + "(" + nomeCampiInsert.TrimEnd(',') + ")  VALUES ( " + values.TrimEnd(',').Replace("!", "_") + ")";
            }



            return cmd;

        }

        /// <summary>
        /// Turns a field name into a parameter token: spaces and "-" are removed, and "!", ".",
        /// "/", "\", "°", "(" and ")" become "_". For example "Data Doc.(1)" becomes "DataDoc__1_".
        /// Two field names that differ only in these characters therefore map to the same parameter
        /// name.
        /// </summary>
        private static string GetFormatParameterName(string strDaFormattare)
        {
            // il trim serve per il nome del parametro quando ne è passato solo uno

            return strDaFormattare.Replace("!", "_").
                                        Replace("-", "").
                                        Replace(" ", "").
                                        Replace(".", "_").
                                        Replace("/", "_").
                                        Replace("\\", "_").
                                        Replace("°", "_").
                                        Replace("(", "_").
                                        Replace(")", "_").
                                        Trim();
        }

        /// <summary>
        /// Wraps a name in square brackets and doubles any "]" inside it, so "a]b" becomes
        /// "[a]]b]". A null name gives "[]".
        /// </summary>
        private static string QuotaNomeOggetto(string nome)
        {
            return "[" + (nome ?? string.Empty).Replace("]", "]]") + "]";
        }

        /// <summary>
        /// Creates the parameter and sets its SqlDbType from the operator type: text is NVarChar,
        /// number is Int, date is DateTime and decimal is Float. Any other type falls back to Int.
        /// </summary>
        private static SqlParameter GetSqlParameter(Tipo.TipoOperatore tipoOperat, string strParameterName, object valore)
        {
            SqlParameter parameter = new SqlParameter(strParameterName, valore);

            switch (tipoOperat)
            {
                case Tipo.TipoOperatore.TESTO:
                    parameter.SqlDbType = SqlDbType.NVarChar;
                    parameter.Value = valore;
                    break;
                case Tipo.TipoOperatore.NUMERO:
                    parameter.SqlDbType = SqlDbType.Int;
                    parameter.Value = valore;
                    break;
                case Tipo.TipoOperatore.DATA:
                    parameter.SqlDbType = SqlDbType.DateTime;
                    // Convert.ToDateTime runs for every date value, even when the original value
                    // is kept, so valore must be convertible to DateTime in both branches.
                    DateTime dt = Convert.ToDateTime(valore);
                    // The comparison is done on lower-cased names, so the two audit-date
                    // parameters keep their full value with its time part whatever their casing.
                    // Every date also keeps its full value whenever FormattaData is false.
                    if ((strParameterName.ToLower() == "@DataUltimaModifica".ToLower()) || (strParameterName.ToLower() == "@DataCreazione".ToLower()) || (!FormattaData))
                    {
                        parameter.Value = valore;
                    }
                    else
                    {
                        // Only year, month and day are kept, with no zero padding, so the time
                        // part is dropped and the value is passed as a string such as "yyyy-M-d".
                        string sData = dt.Year.ToString() + "-" + dt.Month.ToString() + "-" + dt.Day.ToString();
                        parameter.Value = sData;
                    }

                    break;
                case Tipo.TipoOperatore.DECIMALE:
                    parameter.SqlDbType = SqlDbType.Float;
                    parameter.Value = valore;
                    break;
                default:
                    parameter.SqlDbType = SqlDbType.Int;
                    parameter.Value = valore;
                    break;
            }

            return parameter;
        }


        /// <summary>
        /// Ritorna il progressivo da associare ad un'operazione di insert
        /// </summary>
        /// <param name="strNomeTabella"></param>
        /// <returns></returns>
        private static int GetProgressivoIdCampo(string strNomeTabella, ClsStrutture.Prefisso prefisso)
        {
            // Reads MAX(IdCampo) of the P_ table and adds one, so a maximum of 41 gives 42 and an
            // empty table (MAX is NULL, treated as 0) gives 1. Any prefix other than P_ returns -1
            // without querying.
            if (prefisso == ClsStrutture.Prefisso.P_)
                return (Convert.ToInt32((TnetSql.ExecuteReader("SELECT MAX(IdCampo) AS massimo FROM  " + QuotaNomeOggetto(prefisso.ToString() + strNomeTabella)).Rows[0].Field<int?>(0) ?? 0).ToString()) + 1);
            else
                return -1;
        }

        #endregion
        /// <summary>
        /// Metodo di controllo medatati abbinati due volte in 2 campi di categorie diverse,censnsurato in quanto viene chiamato soltanto all'avvio applicazione
        /// </summary>
        /// <returns></returns>
        public static bool ControlloMetadatiAttributiFENotifichePassive(ref string Errore)
        {
            // Self-joins StrutturaProspettive on METADATO between the passive e-invoice category
            // and the passive-notification category. Any metadata value that produces more than
            // one joined pair is a double association. Example: a metadata used by two fields of
            // the e-invoice category and one field of the notification category yields two rows,
            // so the count is 2 and the check fails.
            try
            {
                int idCategoriaDEstinazione = Parametri.GetidCategoriaFePassive();
                int idCategoriaOrigine = Parametri.GetidCategoriaNotifichePassive();

                DataTable dt = TnetSql.ExecuteReader(" select  StrutturaProspettive.METADATO NomeOrigine, count(*)as c " +
                                                     " from StrutturaProspettive inner join StrutturaProspettive as sp " +
                                                     " on StrutturaProspettive.METADATO = sp.METADATO " +
                                                     " where StrutturaProspettive.CodScheda = " + idCategoriaDEstinazione + " and StrutturaProspettive.Metadato is not null and StrutturaProspettive.Metadato <> '' " +
                                                     " and sp.CodScheda =" + idCategoriaOrigine + " and sp.Metadato is not null and sp.Metadato <> ''" +
                                                     " group by StrutturaProspettive.METADATO having  count(*) > 1 ");
                // Any row returned means an ambiguous mapping, and the user message is built line
                // by line with Environment.NewLine.
                if ((dt != null) & (dt.Rows.Count > 0))
                {
                    Errore = "Attenzione! Non è stato possibile aggiornare gli Attributi dei documenti." + Environment.NewLine;
                    Errore += "La categoria assegnata alle Fatture Elettroniche Passive, ha un Metadato associato a più campi della stessa categoria." + Environment.NewLine;
                    Errore += "Per risolvere l'anomalia, andare in gestione delle Categorie o delle Tabelle di Base e rimuovere la doppia associazione";
                    return false;
                }
                else
                    return true;
            }
            catch (Exception ex)
            {
                // Exceptions are turned into false, with the full exception text placed in Errore.
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Funzione per aggiornare i valori degli attributi della FE Passiva associando la notifica
        /// Se ci sono due campi dove il metadato è uguale tra i due la funzione ha problemi nell'aggiornamento,ma visto che si ha un controllo sulla gestione delle categorie la cosa non può accadere stando attenti
        /// Se ci sono due campi sulle due categorie dove il medatato è uguale in quel caso verra scritto su entarmbi i campi il valore estratto facendo Select top 1 ,l'ideale sarebbe che il documento di destinazione(quello dove si copiano/aggiornano i valori)
        /// deve avere nella parte visibile dei campi stampati una combobox,cosi da rendere la copiatura/aggiornamento univoco su un solo campo,stile distinta riemesse
        /// </summary>
        /// <returns></returns>
        public static bool AggiornaAttributiFENotifichePassive(string codDitta, int idCategoria, int idCampo, ref string Errore)
        {
            // Copies attribute values from the passive e-invoice linked to a notification into the
            // notification's own P_ row. Fields are paired when they share the same metadata. The
            // steps run in a fixed order: resolve the external keys, find the e-invoice category
            // and document, refuse documents held in a lot, then run one UPDATE per paired field.
            try
            {
                string chiaveesterna1 = "";
                string chiaveesterna2 = "";

                // Fills the two external keys from the notification document; a false result stops
                // the method at once.
                if (!FE_Consolle_Notifiche_Passive.GetFe_ByPkDocumentoCompleto(codDitta, idCategoria, idCampo, ref chiaveesterna1, ref chiaveesterna2, ref Errore))
                    return false;

                int idCampoFE = Parametri.GetidCategoriaFePassive();
                // A category code of 0 is treated as not configured.
                if (idCampoFE == 0)
                {
                    Errore = "Attenzione! La categoria FE passive non è impostata.";
                    return false;
                }
                int idFePassive = BUS_SalvataggioDoc.GetDocumentoByFE(chiaveesterna1, chiaveesterna2, idCampoFE, ref Errore);
                // A document id of 0 means no e-invoice was found for the external keys, and the
                // callee's message is appended to the new one.
                if (idFePassive == 0)
                {
                    Errore = "Attenzione! Non è stata trovata la FE passiva collegata alla notifica. " + Errore;
                    return false;
                }

                // Any lot row for this document whose header state differs from 'A' blocks the
                // update; only the company code is parameterised.
                SqlCommand cmdControllo = new SqlCommand("SELECT        AS_Lotti_Testata.CodiceDitta, AS_Lotti_Corpo.CodCategoria, AS_Lotti_Corpo.CodCampo, AS_Lotti_Testata.Stato " +
                    " FROM AS_Lotti_Corpo INNER JOIN      AS_Lotti_Testata ON AS_Lotti_Corpo.CodLotto = AS_Lotti_Testata.Codice " +
                    " WHERE(AS_Lotti_Testata.CodiceDitta = @CodiceDitta) AND(AS_Lotti_Corpo.CodCategoria = " + idCategoria + ") AND(AS_Lotti_Corpo.CodCampo = " + idCampo + ") " +
                    " AND(AS_Lotti_Testata.Stato <> N'A')");
                cmdControllo.Parameters.AddWithValue("@CodiceDitta", codDitta ?? string.Empty);
                DataTable dtControllo = TnetSql.ExecuteReader(cmdControllo);

                if ((dtControllo != null) && (dtControllo.Rows.Count > 0))
                {
                    Errore = "Attenzione! il documento con id campo= '" + idCampo + " è inserito in un lotto non aperto,non è possibile modifcare gli attributi di tale documento.";
                    return false;
                }

                // NomeOrigine is the field in the e-invoice category (idCampoFE) and NomeDest is
                // the field in the notification category (idCategoria) that carries the same
                // metadata.
                DataTable dtVediMeta = TnetSql.ExecuteReader(
                    " select sp.Nome as NomeDest ,StrutturaProspettive.Nome NomeOrigine " +
                    " from StrutturaProspettive inner join StrutturaProspettive as sp " +
                    " on StrutturaProspettive.METADATO = sp.METADATO " +
                    " where StrutturaProspettive.CodScheda = " + idCampoFE + " and StrutturaProspettive.Metadato is not null and StrutturaProspettive.Metadato <> '' " +
                    " and sp.CodScheda =" + idCategoria + @" and sp.Metadato is not null and sp.Metadato <> ''");
                
                // The destination table name must be taken before rec is reused for the e-invoice
                // category. A missing category record makes rec null, and the exception is
                // reported through the catch.
                TestataProspettiva rec = TestataProspettiva.GetByPk(idCategoria);
                string nomeTabellaDest = QuotaNomeOggetto(ClsStrutture.Prefisso.P_.ToString() + rec.Descrizione);
                rec = TestataProspettiva.GetByPk(idCampoFE);
                string nomeTabellaOrig = QuotaNomeOggetto(ClsStrutture.Prefisso.P_.ToString() + rec.Descrizione);
                if (dtVediMeta != null)
                {
                    foreach (DataRow riga in dtVediMeta.Rows)
                    {
                        // Each pair gives text like "update [P_Dest] set[Campo] = (select top 1
                        // [Orig] from [P_FE] where idcampo =N and CodiceDitta = @CodiceDitta)
                        // where idcampo = M ...". If the e-invoice row is missing, the subquery
                        // yields NULL and the destination column is set to NULL.
                        SqlCommand cmdAggiorna = new SqlCommand("update " + nomeTabellaDest + " set" +
                    QuotaNomeOggetto(riga["NomeDest"]?.ToString()) + " = (select top 1 " + QuotaNomeOggetto(riga["NomeOrigine"]?.ToString()) + " from " + nomeTabellaOrig + " where " +
                    " idcampo =" + idFePassive + "  and CodiceDitta = @CodiceDitta)" +
                    "  where idcampo =   " + idCampo + " and CodiceDitta=@CodiceDitta");
                        cmdAggiorna.Parameters.AddWithValue("@CodiceDitta", codDitta ?? string.Empty);
                        TnetSql.ExecuteNonQuery(cmdAggiorna);
                    }
                }
                // true is also returned when no field pairs share metadata and nothing was
                // updated.
                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Aggiorna i valori di una tabella associata a lotti/categoria
        /// </summary>
        /// <param name="iCodice"></param>
        /// <param name="lstValori"></param>
        /// <param name="lstFiltri"></param>
        /// <returns></returns>
        public static int UpdateTabDinamica(int iCodice, List<ClsValoriCorpoCategoria> lstValori, List<ClsFiltroGenerico> lstFiltri)
        {
            // Returns whatever TnetSql.ExecuteNonQuery returns for the category UPDATE built from
            // the values and filters.
            return TnetSql.ExecuteNonQuery(GetUpdateCommandCategoria(iCodice, lstValori, lstFiltri));
        }

        /// <summary>
        /// Aggiorna i valori di una tabella di base
        /// </summary>
        /// <param name="iCodice"></param>
        /// <param name="lstValori"></param>
        /// <param name="lstFiltri"></param>
        /// <returns></returns>
        public static int UpdateTabDinamica(int iCodice, List<ClsValoriCorpoTabellaBase> lstValori, List<ClsFiltroGenerico> lstFiltri)
        {
            // Base-table counterpart of the overload above; it is picked by the element type of
            // lstValori.
            return TnetSql.ExecuteNonQuery(GetUpdateCommandTabellaBase(iCodice, lstValori, lstFiltri));
        }

        /// <summary>
        /// Aggiorna il contenuto di un record di una tabella di base
        /// </summary>
        /// <param name="iCodice"></param>
        /// <param name="lstValori"></param>
        /// <param name="lstFiltri"></param>
        private static SqlCommand GetUpdateCommandTabellaBase(int iCodice, List<ClsValoriCorpoTabellaBase> lstValori, List<ClsFiltroGenerico> lstFiltri)
        {
            // Builds "UPDATE [T_name] SET [Col] = @Col , ..." followed by the text from
            // CostruisciFiltri. Value parameters are created as in the insert builder. If the
            // Tabelle record is missing, the command has no text.
            SqlCommand cmd = new SqlCommand();
            ClsStrutture.Prefisso testa = ClsStrutture.Prefisso.T_;

            Tabelle rec = Tabelle.GetByPk(iCodice);

            if (rec != null)
            {
                string nomeCampiInsert = string.Empty;
                string values = string.Empty;

                foreach (ClsValoriCorpoTabellaBase valori in lstValori)
                {

                    SqlParameter p;

                    if (valori.Valore == null)
                    {
                        string nomecampo = "@" + GetFormatParameterName(valori.RecordCampiTabella.Nome);
                        values += " " + nomecampo + ",";

                        p = new SqlParameter(nomecampo, DBNull.Value);
                    }
                    else
                    {
                        string nomecampo = "@" + GetFormatParameterName(valori.RecordCampiTabella.Nome);
                        values += " " + nomecampo + ",";

                        // Unlike the other builders, the type letter is passed here as stored,
                        // without ToUpper.
                        p = GetSqlParameter(Tipo.GetTipoOperatoreByLettera(valori.RecordCampiTabella.Tipo), nomecampo, valori.Valore);

                    }

                    cmd.Parameters.Add(p);

                    // The SET fragment rebuilds the parameter name with the same formatting, so
                    // "[Nome] = @Nome ," matches the parameter added above.
                    nomeCampiInsert += " " + QuotaNomeOggetto(valori.RecordCampiTabella.Nome) + " = @" + GetFormatParameterName(valori.RecordCampiTabella.Nome) + " ,";


                }

                // Each filter with a non-null value gets its own parameter, named by the formatted
                // filter name; filters with a null value add none.
                foreach (ClsFiltroGenerico valori in lstFiltri)
                {
                    if (valori.Valore != null)
                    {
                        SqlParameter p = new SqlParameter(GetFormatParameterName(valori.NomeFiltro), valori.Valore);
                        if (!cmd.Parameters.Contains(p))
                        {
                            cmd.Parameters.Add(p);
                        }
                    }
                }

                string sFiltri = string.Empty;

                // The table's field list is passed to CostruisciFiltri, and its result is appended
                // directly after the SET list.
                if ((lstFiltri != null) && (lstFiltri.Count > 0))
                {
                    List<CampiTabella> lstDatiProspettiva = CampiTabella.GetByCodice(iCodice);
                    sFiltri = CostruisciFiltri(lstFiltri, " AND ",lstDatiProspettiva);
                }


                // With an empty filter list, sFiltri stays empty and the UPDATE carries no
                // condition, so it applies to every row of the table.
                string sql = " UPDATE " + QuotaNomeOggetto(testa.ToString() + rec.Descrizione) + " SET " + nomeCampiInsert.TrimEnd(',') + sFiltri;

                cmd.CommandText = sql;
            }

            return cmd;
        }

        /// <summary>
        /// Costruisce il comando di update di una categoria
        /// </summary>
        /// <returns></returns>
        private static SqlCommand GetUpdateCommandCategoria(int iCodice, List<ClsValoriCorpoCategoria> lstValori, List<ClsFiltroGenerico> lstFiltri)
        {
            // Category counterpart of GetUpdateCommandTabellaBase: the same SET and parameter
            // construction on the P_ table, with filters built by the CostruisciFiltri overload
            // that takes no field list.
            SqlCommand cmd = new SqlCommand();
            ClsStrutture.Prefisso testa = ClsStrutture.Prefisso.P_;

            TestataProspettiva rec = TestataProspettiva.GetByPk(iCodice);

            if (rec != null)
            {
                string nomeCampiInsert = string.Empty;
                string values = string.Empty;

                foreach (ClsValoriCorpoCategoria valori in lstValori)
                {

                    SqlParameter p;

                    if (valori.Valore == null)
                    {
                        string nomecampo = "@" + GetFormatParameterName(valori.RecordStutturaProspettive.Nome);
                        values += " " + nomecampo + ",";

                        p = new SqlParameter(nomecampo, DBNull.Value);
                    }
                    else
                    {
                        string nomecampo = "@" + GetFormatParameterName(valori.RecordStutturaProspettive.Nome);
                        values += " " + nomecampo + ",";

                        p = GetSqlParameter(Tipo.GetTipoOperatoreByLettera(valori.RecordStutturaProspettive.Tipo.ToUpper()), nomecampo, valori.Valore);

                    }

                    cmd.Parameters.Add(p);

                    nomeCampiInsert += " " + QuotaNomeOggetto(valori.RecordStutturaProspettive.Nome) + " = @" + GetFormatParameterName(valori.RecordStutturaProspettive.Nome) + " ,";
                }

                foreach (ClsFiltroGenerico valori in lstFiltri)
                {
                    if (valori.Valore != null)
                    {
                        SqlParameter p = new SqlParameter(GetFormatParameterName(valori.NomeFiltro), valori.Valore);
                        if (!cmd.Parameters.Contains(p))
                        {
                            cmd.Parameters.Add(p);
                        }
                    }
                }

                string sFiltri = string.Empty;

                if ((lstFiltri != null) && (lstFiltri.Count > 0))
                {
                    StrutturaProspettive_Collection rec2 = StrutturaProspettive.GetByCodice(iCodice);

                    sFiltri = CostruisciFiltri(lstFiltri, " AND ");
                }


                // As with base tables, an empty filter list leaves the UPDATE with no condition.
                string sql = " UPDATE " + QuotaNomeOggetto(testa.ToString() + rec.Descrizione) + " SET " + nomeCampiInsert.TrimEnd(',') + sFiltri;

                cmd.CommandText = sql;
            }

            return cmd;
        }




        /// <summary>
        /// Deletes by instid from the table name passed in as is; no prefix is added, and instid is
        /// written into the text as a number.
        /// </summary>
        private static SqlCommand GetDeleteCommand(long instid, string nomeTabella)
        {
            SqlCommand cmd = new SqlCommand();

            cmd.CommandText = " DELETE " + QuotaNomeOggetto(nomeTabella) + " where instid = " + instid + " ";

            return cmd;
        }


        /// <summary>
        /// Costruisce il comando sql per eliminare i dati da una tabella dinamica di base
        /// </summary>
        /// <param name="iCodice"></param>
        /// <param name="lstFiltri"></param>
        /// <returns></returns>
        private static SqlCommand GetDeleteCommandTabelleBase(int iCodice, List<ClsFiltroGenerico> lstFiltri)
        {
            // Builds "DELETE [T_name]" plus the filter text built with the table's field list; an
            // empty filter list gives a DELETE with no condition.
            SqlCommand cmd = new SqlCommand();

            Tabelle rec = Tabelle.GetByPk(iCodice);

            string sFiltri = string.Empty;

            if (rec != null)
            {
                List<CampiTabella> lstCampiTabella = CampiTabella.GetByCodice(iCodice);
                if ((lstFiltri != null) && (lstFiltri.Count > 0))
                {
                    sFiltri = CostruisciFiltri(lstFiltri, " AND ",lstCampiTabella);
                }
            }

            // rec is read outside the null check, so a Tabelle record with code iCodice must exist
            // or building the command throws.
            cmd.CommandText = " DELETE " + QuotaNomeOggetto(ClsStrutture.Prefisso.T_.ToString() + rec.Descrizione) + sFiltri + " ";

            return cmd;
        }

        /// <summary>
        /// Costruisce il comando sql per eliminare i dati da una categoria dinamica di base
        /// </summary>
        /// <param name="iCodice"></param>
        /// <param name="lstFiltri"></param>
        /// <returns></returns>
        private static SqlCommand GetDeleteCommandCategorie(int iCodice, List<ClsFiltroGenerico> lstFiltri)
        {
            // Category counterpart of the base-table delete, aimed at the P_ table and using the
            // CostruisciFiltri overload without a field list.
            SqlCommand cmd = new SqlCommand();
            ClsStrutture.Prefisso testa = ClsStrutture.Prefisso.P_;

            TestataProspettiva rec = TestataProspettiva.GetByPk(iCodice);

            string sFiltri = string.Empty;

            if (rec != null)
            {
                StrutturaProspettive.GetByCodice(iCodice);
                if ((lstFiltri != null) && (lstFiltri.Count > 0))
                {
                    sFiltri = CostruisciFiltri(lstFiltri, " AND ");
                }
            }

            // As above, the TestataProspettiva record must exist for the table name to be read.
            cmd.CommandText = " DELETE " + QuotaNomeOggetto(testa.ToString() + rec.Descrizione) + sFiltri + " ";

            return cmd;
        }



        /// <summary>
        /// Esegue la delete di una tabella di base
        /// </summary>
        /// <returns></returns>
        public static int DeleteTabDinamicaTabBase(int iCodice, List<ClsFiltroGenerico> lstFiltri)
        {
            // Returns the ExecuteNonQuery result of the base-table DELETE.
            return TnetSql.ExecuteNonQuery(GetDeleteCommandTabelleBase(iCodice, lstFiltri));
        }

        /// <summary>
        /// Esegue la delete di una categoria
        /// </summary>
        /// <returns></returns>
        public static int DeleteTabDinamicaCategorie(int iCodice, List<ClsFiltroGenerico> lstFiltri)
        {
            // Returns the ExecuteNonQuery result of the category DELETE.
            return TnetSql.ExecuteNonQuery(GetDeleteCommandCategorie(iCodice, lstFiltri));
        }



        /// <summary>
        /// Elimina un record dai dati di una tabella dinamica di base
        /// </summary>
        /// <param name="instid"></param>
        /// <param name="nomeTabella"></param>
        /// <returns></returns>
        public static int DeleteTabDinamica(long instid, string nomeTabella)
        {
            // Runs the single-row delete by instid on the given table.
            return TnetSql.ExecuteNonQuery(GetDeleteCommand(instid, nomeTabella));
        }



        /// <summary>
        /// Verifica l'esistenza di una tabella
        /// </summary>
        /// <param name="strNomeTabella">Nome tabella da verificare esistenza</param>
        /// <returns></returns>
        public static bool IsTabellaEsistente(string strNomeTabella)
        {
            // Reports existence by running SELECT COUNT(*) on the table. Any exception, including
            // a null name failing at Trim, gives false, so other query errors also read as
            // "missing".
            try
            {
                strNomeTabella = strNomeTabella.Trim();
                // The count itself is not used; the call only has to succeed.
                Convert.ToInt32(TnetSql.ExecuteReader("SELECT COUNT(*) FROM " + QuotaNomeOggetto(strNomeTabella)).Rows[0].Field<int>(0).ToString());
                return true;
            }
            catch
            {
                return false;
            }
        }
        /// <summary>
        /// Ritorna il codice della tabella data la descrizione nella tabella Tabelle
        /// </summary>
        /// <param name="nomeTabella">Nome tabella</param>
        /// <returns></returns>
        public static long GetCodiceTabellaByNome(string nomeTabella)
        {
            // Looks up the Tabelle code by description and returns -1 when no row matches or the
            // query throws.
            SqlCommand query = new SqlCommand("SELECT Codice FROM Tabelle WHERE Descrizione=@Descrizione");
            query.Parameters.AddWithValue("@Descrizione", nomeTabella ?? string.Empty);
            try
            {
                DataTable dt = TnetSql.ExecuteReader(query);
                if (dt.Rows.Count != 0)
                {
                    // Only the first row is used when several descriptions match.
                    int appoggio = dt.Rows[0].Field<int>(0);
                    return Convert.ToInt64(appoggio.ToString());
                }
                else
                    return -1;
            }
            catch
            {
                return -1;
            }
        }

        /// <summary>
        /// Ritorna l'ID relativo ad una tabella di base e alla ditta inserita
        /// </summary>
        /// <param name="sql"></param>
        /// <returns></returns>
        private static int GetPermessoIndirettoTabBase(string sql)
        {
            // Runs the query and returns the integer in the first cell; no rows, a NULL or a
            // non-int value falls back to 0.
            DataTable dt = TnetSql.ExecuteReader(sql);
            int appoggio;
            try
            {
                appoggio = (dt.Rows[0].Field<int>(0));
                appoggio = Convert.ToInt32(appoggio.ToString());
            }
            catch (Exception)
            {
                appoggio = 0;
            }
            return appoggio;
        }

        /// <summary>
        /// Returns the COUNT(*) from the permission query, the number of category fields linked to
        /// this base table that the company can read and, for non-administrators, that the user's
        /// groups can also read. A result of 0 means no readable link.
        /// </summary>
        public static int GetPermessoIndirettoTabBase(bool bIsAmministratore, string codiceDitta, string utente, int codiceTabBase)
        {
            // Metodo che crea il comando Sql per ottenere l'ID
            return GetPermessoIndirettoTabBase(CreSqlPermessoIndirettoTabellaBase(bIsAmministratore,codiceDitta,utente,codiceTabBase));
        }
        #region Privata (PermessiIndiretto TabBase)
        /// <summary>
        /// Metodo che dato CodiceDitta,idUtente e CodiceTabella, ritorna il comando sql per ottenere l'id campo
        /// </summary>
        /// <param name="bIsUtenteAmministratore"></param>
        /// <param name="codiceDitta"></param>
        /// <param name="utente"></param>
        /// <param name="codiceTabBase"></param>
        /// <returns></returns>
        private static string CreSqlPermessoIndirettoTabellaBase(bool bIsUtenteAmministratore, string codiceDitta, string utente, int codiceTabBase)
        {
            // Composes the permission COUNT query. The company filter always applies, while
            // non-administrators also need group read rights. If the user's groups cannot be read,
            // an empty string is returned.
            string sqlresult = string.Empty;
            string gruppoUtente = string.Empty;

            if (!bIsUtenteAmministratore)
            {
                // gruppoUtente is pasted verbatim inside IN (...), so it must already be a
                // comma-separated list of group codes.
                if (!Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente(utente, out gruppoUtente))
                {
                    return sqlresult;
                }
            }
            
            sqlresult = "SELECT COUNT(*) FROM Tabelle T JOIN StrutturaProspettive SC ON T.Codice = SC.CodTabella ";
            if (!bIsUtenteAmministratore)
            {
                // Only group rights of type 'C' with read flag 'S' are matched.
                sqlresult += "LEFT JOIN DirittiGruppi DG ON SC.CodScheda = DG.Codice AND DG.CodGruppo IN (" + gruppoUtente + ") AND DG.Tipo='C' AND DG.Lettura='S' ";
            }

            // The company code has its single quotes doubled before being placed in the literal;
            // the company right must also be of type 'C' with read flag 'S'.
            sqlresult += " JOIN DirittiDitta DD  ON SC.CodScheda = DD.Codice  WHERE T.Codice=" + codiceTabBase + " AND DD.Ditta='" + codiceDitta?.Replace("'", "''") + "' AND DD.Tipo='C' AND DD.Lettura='S'";
            if (!bIsUtenteAmministratore)
            {
                // Together with the LEFT JOIN, this keeps only fields for which some group of the
                // user has a matching right.
                sqlresult += " AND DG.CodGruppo IS NOT NULL";
            }

            return sqlresult;
        }
        #endregion

        /// <summary>
        /// Metolo che dato il codice categoria e lo stato lotto ritorna il numero di lotti associati a tale categoria 
        /// </summary>
        /// <param name="CodiceCategoria"></param>
        /// <param name="statoLottoFiltro"></param>
        /// <param name="CodiceDitta"></param>
        /// <returns></returns>
        public static int GetNumeroRecordAssociazioneLottoCategoria(int CodiceCategoria, string statoLottoFiltro, string CodiceDitta)
        {
            // Counts lot rows for the category whose lot header has the given state; the company
            // filter is added only when CodiceDitta is not empty.
            string sql = "SELECT COUNT(*) FROM AS_Lotti_Corpo C JOIN AS_Lotti_Testata T ON C.CodLotto=T.Codice WHERE C.CodCategoria=" + CodiceCategoria + " AND T.Stato=@Stato";
            // CodiceDitta.Equals is called directly, so a null company code throws here instead of
            // being treated as empty.
            if (!CodiceDitta.Equals(string.Empty))
            {
                sql += " AND T.CodiceDitta=@CodiceDitta";
            }

            SqlCommand cmd = new SqlCommand(sql);
            cmd.Parameters.AddWithValue("@Stato", statoLottoFiltro ?? string.Empty);
            // The parameter is added even when the SQL does not reference it.
            cmd.Parameters.AddWithValue("@CodiceDitta", CodiceDitta);

            DataTable dt = TnetSql.ExecuteReader(cmd);
            int appoggio;
            try
            {
                appoggio = (dt.Rows[0].Field<int>(0));
                // Any failure reading the count gives 0.
                appoggio = Convert.ToInt32(appoggio.ToString());
            }
            catch (Exception)
            {
                appoggio = 0;
            }
            return appoggio;
        }



        /// <summary>
        /// Ritorna tutte le la lista dei righe aventi come campo file il nome della stessa
        /// </summary>
        /// <returns></returns>
        public static DataTable GetFileCollegatiACategoria(string descrizioneCat, string codiceDitta)
        {
            // Returns null when the P_ table for the category does not exist, so callers must
            // check for null before using the rows.
            if (EntityDinamica.IsTabellaEsistente("P_" + descrizioneCat))
            {
                // Rows with a NULL PathFile are excluded as well, because the <> '' comparison is
                // not true for NULL.
                SqlCommand sql = new SqlCommand("SELECT [PathFile],FirmaDigitale FROM " + QuotaNomeOggetto("P_" + descrizioneCat) + " WHERE [PathFile]<>'' AND CodiceDitta=@CodiceDitta");
                sql.Parameters.AddWithValue("@CodiceDitta", codiceDitta ?? string.Empty);
                return TnetSql.ExecuteReader(sql);
            }
            return null;
        }

        /// <summary>
        /// Metodo che restituisce la  cartella degli scollegati dell'utente corrente o l'utente di cui voi saperne la cartella
        /// </summary>
        /// <param name="login">utente di cui sconoscete la cartella</param>
        /// <param name="cartellaScollegati">out cartellaScollegati che verrà eventualmente valorizzata</param>
        /// <param name="errore">eventuale errore riscontrato</param>
        /// <returns>true se è andato a buon fine o falso in caso di errore</returns>
        public static bool GetCartellaScollegatiByUtenteCorrente(string login, out string cartellaScollegati, out string errore)
        {
            // Both outputs are set first, so they are defined on every return path.
            errore = string.Empty;
            cartellaScollegati = string.Empty;
            SqlCommand sql = new SqlCommand("SELECT CartellaScollegati FROM Utenti WHERE Login=@Login");
            sql.Parameters.AddWithValue("@Login", login ?? string.Empty);
            DataTable dt = TnetSql.ExecuteReader(sql);
            if (dt.Rows.Count > 0)
            {
                // Only the first row is used; a NULL folder turns into an empty string through
                // ToString.
                foreach (DataRow dr in dt.Rows)
                {
                    cartellaScollegati = dr["CartellaScollegati"].ToString();
                    break;
                }
                return true;
            }
            else
            {
                // A login with no row is reported as no longer valid, with false as the result.
                errore = "ATTENZIONE: l'utente " + login + " non è più un utente valido.Contattare l'amministratore!";
                return false;
            }
        }

        public static DataTable getKeyColumns(string TableName)
        {
            // Lists the primary-key constraint columns of a table through INFORMATION_SCHEMA,
            // matching by table name only. Same-named tables in different schemas all appear, and
            // null is returned on any exception.
            SqlCommand query = new SqlCommand(" SELECT * "
                + " FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS tc "
                + " JOIN INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE ccu ON tc.CONSTRAINT_NAME = ccu.Constraint_name "
                + " WHERE tc.CONSTRAINT_TYPE = 'Primary Key' "
                + "  and tc.table_name = @TableName");
            query.Parameters.AddWithValue("@TableName", TableName ?? string.Empty);
            try
            {
                return TnetSql.ExecuteReader(query);
            }
            catch
            {
                return null;
            }
        }

        public static DataTable getKeyColumns(string TableName, string idDBalternativo)
        {
            // Same key-column query, run through the ExecuteReader overload that takes
            // idDBalternativo. Here the table name is inlined as a literal with single quotes
            // doubled, not passed as a parameter.
            string query = " SELECT * "
                + " FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS tc "
                + " JOIN INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE ccu ON tc.CONSTRAINT_NAME = ccu.Constraint_name "
                + " WHERE tc.CONSTRAINT_TYPE = 'Primary Key' "
                + "  and tc.table_name = '" + TableName?.Replace("'", "''") + "'";
            try
            {
                return TnetSql.ExecuteReader(query, idDBalternativo);
            }
            catch
            {
                return null;
            }
        }

        #region RISOLVI DECREMENTO 31/12/2016
        /// <summary>
        /// Effettua una select di tipo Min(dataInizioValidita) sulla tabella [P_nomeCategoria] dei lotti di una tipologia di una certa immpronta Informatica per un certo anno e per una certa ditta
        /// </summary>
        /// <param name="nomeCategoria"></param>
        /// <param name="nomeCampo"></param>
        /// <param name="nomeCampoId"></param>
        /// <param name="annoFiscale"></param>
        /// <param name="codiceDitta"></param>
        /// <param name="codAnagrafeDittaImprInf"></param>
        /// <param name="codTipoDocImpronta"></param>
        /// <param name="codCategoria"></param>
        /// <returns></returns>
        public static DateTime GetDataInizioValiditaCategoriaInLottiDiUnaTipologiaZalveNixormatica(string nomeCategoria, string nomeCampo, string nomeCampoId, int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf, int codTipoDocImpronta, int codCategoria)
        {
            // This value is returned unchanged when no matching row or date is found.
            DateTime dttEsito = new DateTime(1900, 1, 1);


            // Takes the minimum of nomeCampo in the P_ table, over rows whose nomeCampoId appears
            // as CodCampo in lots of the given category. Those lots must be in state 'F' and match
            // the given year, company, company registry code and document type; all filter values
            // are typed parameters.
            SqlCommand com = new SqlCommand("SELECT MIN("+ QuotaNomeOggetto(nomeCampo) + ") FROM "+ QuotaNomeOggetto("P_" + nomeCategoria) + " WHERE "+ QuotaNomeOggetto(nomeCampoId) + " IN (SELECT DISTINCT CodCampo FROM AS_Lotti_Testata AS L_TESTA INNER JOIN AS_TipiDocumento_Testata AS TIP_DOC ON L_TESTA.TipoDocumento = TIP_DOC.Codice JOIN AS_Lotti_Corpo AS L_CORPO ON L_TESTA.Codice = L_CORPO.CodLotto WHERE L_TESTA.AnnoImpostaZalveNix=@AnnoImpostaZalveNix AND L_TESTA.CodiceDitta=@CodiceDitta AND L_TESTA.Stato='F'  AND L_TESTA.CodiceAnagraficaDittaZalveNix=@CodiceAnagraficaDittaZalveNix AND TIP_DOC.TipoDocZalveNix=@TipoDocZalveNix AND L_CORPO.CodCategoria=@CodCategoria)");

            SqlParameter pandAnnoImpostaZalveNix = new SqlParameter("@AnnoImpostaZalveNix", annoFiscale);
            pandAnnoImpostaZalveNix.SqlDbType = SqlDbType.Int;
            com.Parameters.Add(pandAnnoImpostaZalveNix);

            SqlParameter pandCodiceDitta = new SqlParameter("@CodiceDitta", codiceDitta);
            pandCodiceDitta.SqlDbType = SqlDbType.VarChar;
            com.Parameters.Add(pandCodiceDitta);

            SqlParameter pandCodiceAnagDittImpInf = new SqlParameter("@CodiceAnagraficaDittaZalveNix", codAnagrafeDittaImprInf);
            pandCodiceAnagDittImpInf.SqlDbType = SqlDbType.VarChar;
            com.Parameters.Add(pandCodiceAnagDittImpInf);

            SqlParameter pandCodCategoria = new SqlParameter("@CodCategoria", codCategoria);
            pandCodCategoria.SqlDbType = SqlDbType.Int;
            com.Parameters.Add(pandCodCategoria);



            SqlParameter pandTipoDocZalveNix = new SqlParameter("@TipoDocZalveNix", codTipoDocImpronta);
            pandTipoDocZalveNix.SqlDbType = SqlDbType.Int;
            com.Parameters.Add(pandTipoDocZalveNix);

            DataTable dt = TnetSql.ExecuteReader(com);
            if (dt != null && dt.Rows.Count > 0 && dt.Rows[0][0] != DBNull.Value)
            {
                // MIN over no rows returns a single NULL row, which is skipped so the default
                // value is kept.
                dttEsito = Convert.ToDateTime(dt.Rows[0][0]);
            }

            return dttEsito;
        }
        #endregion

    }
}
