/*
 * Static data-access helpers that run SQL Server queries through TnetSql. They read category field
 * structures and read or update one record of a category table built from attribute lists, seed
 * links and field mappings between accounting-entry causal codes and a document category, and look
 * up connection and mapping configuration. They also build commands that copy configuration
 * between companies, mark invoices for SFTP sending, toggle an integration option and create menu
 * entries in registry tables, run batches of query text in one transaction, and check how records
 * relate to lots and packages. No state is shared: each method builds its own SqlCommand and
 * either runs it or returns it for the caller to run. Most methods catch exceptions and report
 * them through a ref or out string with a false or null result, but several let exceptions
 * propagate.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Holds no fields, so calls are independent; every method works only from its arguments and
    /// from the database reached through TnetSql, and methods that return an SqlCommand leave
    /// running it, and choosing the connection, to the caller.
    /// </summary>
    public static class QueryCustom
    {
        /// <summary>
        /// Recupera informazioni prospettiva corrente
        /// </summary>
        /// <param name="codiceDitta"></param>
        /// <param name="codCategoria"></param>
        /// <param name="lstAttr"></param>
        /// <param name="dtRet"></param>
        /// <returns></returns>
        public static bool GetInfoDocumentoCSV(string codiceDitta, int codCategoria, List<Attributo> lstAttr, ref DataTable dtRet, ref string Log)
        {
            // Returns the field structure of a category, one row per StrutturaProspettive entry
            // joined to its TestataProspettiva header. On failure it returns false with a message
            // in Log, while dtRet holds whatever was last assigned.
            try
            {
                // The header description repeats on every row, so a category with five fields
                // yields five rows with the same Descrizione and different NumCampo, Nome, Tipo
                // and related columns; only the category code filters the rows.
                string strSql = @" SELECT TestataProspettiva.Descrizione,  StrutturaProspettive.NumCampo,
                                            StrutturaProspettive.Nome,   StrutturaProspettive.Tipo, 
                                            StrutturaProspettive.Descrizione as DescrzioneCampo,
                                            StrutturaProspettive.Obbligatorio, StrutturaProspettive.Lunghezza,StrutturaProspettive.ValDefault,
                                            StrutturaProspettive.CampoDiSistema           
                              FROM TestataProspettiva 
                              INNER JOIN StrutturaProspettive ON StrutturaProspettive.CodScheda = TestataProspettiva.Codice
                              WHERE TestataProspettiva.Codice = @codCategoria";
                // Assigned before the query runs, so an exception thrown before the reader returns
                // leaves the caller with an empty table rather than its previous one.
                dtRet = new DataTable();
                using (SqlCommand sqlCmd = new SqlCommand(strSql))
                {
                    SqlParameter sqlparCodiceDitta = new SqlParameter("@codCategoria", SqlDbType.Int);
                    sqlparCodiceDitta.Value = codCategoria;
                    sqlCmd.Parameters.Add(sqlparCodiceDitta);
                    // The reader's table replaces the empty one, so on success the caller gets
                    // exactly the rows returned.
                    dtRet =  TnetSql.ExecuteReader(sqlCmd);
                    // A null result and an empty result both count as a missing category; here Log
                    // is overwritten with the message, whereas the catch below appends to its
                    // previous content.
                    if (dtRet == null || dtRet.Rows.Count == 0)
                    {
                        Log = string.Format("La categoria non è stata trovata. Categoria: '{0}'", codCategoria);
                        return false;
                    }
                }
                return true;
            }
            catch (System.Exception ex)
            {
                // Appends the full exception text, stack trace included, to any text already in
                // Log, then reports failure.
                Log = Log + ex.ToString(); return false;
            }
        }

        /// <summary>
        /// Formatta i nomi delle colonne perchè non si possono usare caratteri spaiali
        /// </summary>
        /// <param name="strDaFormattare"></param>
        /// <returns></returns>
        private static string GetFormatParameterName(string strDaFormattare)
        {
            // Turns a field name into text usable after "@" in a parameter name. Spaces and
            // hyphens are dropped and the other listed characters become underscores, so "Data
            // doc. (rif)" becomes "Datadoc__rif_". Trim only affects leading or trailing
            // whitespace other than plain spaces, which are already gone. Different field names
            // can map to the same result, for example "A B" and "AB".
            return strDaFormattare.Replace("!", "_")
                                    .Replace("-", "")
                                    .Replace(" ", "")
                                    .Replace(".", "_")
                                    .Replace("/", "_")
                                    .Replace("\\", "_")
                                    .Replace("°", "_")
                                    .Replace("(", "_")
                                    .Replace(")", "_").Trim();
        }
        /// <summary>
        /// Maps the one-letter field type of an attribute to a parameter type; "N" gives Int, "D"
        /// DateTime, "V" Float, and any other code, null included, falls to the default NVarChar.
        /// </summary>
        private static SqlDbType GetSqlDbType(string tipo)
        {
            switch (tipo)
            {
                case "N":
                    return SqlDbType.Int;
                case "D":
                    return SqlDbType.DateTime;
                case "V":
                    return SqlDbType.Float;
                default:
                    return SqlDbType.NVarChar;
            }
        }
        /// <summary>
        /// Builds a SELECT or an UPDATE on the table named "P_" plus the category. Key attributes
        /// become WHERE conditions, the others become SET assignments, and both always carry the
        /// company and the last-revision condition. In update mode the document is first checked
        /// against lots, and the update also sets the audit columns and filters by document id.
        /// </summary>
        public static bool AttributiDocumentoCSV(string codiceDitta, string strLogin, string sCategoria, int codCategoria, int idDocumento, List<Attributo> lstAttr, bool bSelect, ref DataTable dtRet, ref string Log)
        {
            try
            {
                // The lot check runs only for updates; reads never look at lots.
                if (!bSelect)
                {    //update
                    #region Controlla lotto
                    // Finds any lot whose header state is not 'A' and whose body holds this
                    // category and document for the given company. One such lot is enough to block
                    // the update.
                    using (SqlCommand cmd = new SqlCommand(" SELECT        AS_Lotti_Testata.CodDescrittivo,     AS_Lotti_Corpo.CodLotto " +
                                                            "  FROM AS_Lotti_Corpo " +
                                                            " INNER JOIN  AS_Lotti_Testata ON AS_Lotti_Corpo.CodLotto = AS_Lotti_Testata.Codice" +
                                                            " WHERE(AS_Lotti_Testata.Stato <> N'A')" +
                                                            " AND CodiceDitta = @codiceDitta" +
                                                            " AND AS_Lotti_Corpo.CodCategoria = @codCategoria" +
                                                            " AND AS_Lotti_Corpo.CodCampo = @idCampo"))
                    {
                        cmd.CommandType = CommandType.Text;
                        SqlParameter Echo = new SqlParameter("@codiceDitta", SqlDbType.NVarChar);
                        Echo.Value = codiceDitta;
                        cmd.Parameters.Add(Echo);
                        SqlParameter EchoCat = new SqlParameter("@codCategoria", SqlDbType.Int);
                        EchoCat.Value = codCategoria;
                        cmd.Parameters.Add(EchoCat);
                        SqlParameter EchoDoc = new SqlParameter("@idCampo", SqlDbType.NVarChar);
                        // The document id is bound as the idCampo value and compared with
                        // AS_Lotti_Corpo.CodCampo.
                        EchoDoc.Value = idDocumento;
                        cmd.Parameters.Add(EchoDoc);
                        DataTable dtReturn = TnetSql.ExecuteReader(cmd);
                        // Any matching row refuses the update. Log is overwritten with a message
                        // built from the first row's CodDescrittivo, and no statement is built.
                        if (dtReturn != null && dtReturn.Rows.Count > 0)
                        {
                            Log = string.Format("Non è possibile aggiornare un documento in lotto non aperto. Ditta: '{0}' - Categoria: '{1}'- Documento: '{2}' CodiceLotto: '{3}'",
                                codiceDitta, codCategoria, idDocumento, dtReturn.Rows[0]["CodDescrittivo"].ToString());
                            return false;
                        }

                    }

                    #endregion
                }

                // One command collects the parameters of every attribute plus the fixed ones added
                // below; its text is set only at the end, once the select or update branch is
                // known.
                SqlCommand command = new SqlCommand();
                #region Condizioni di where per individuare il record

                // Both strings grow inside the loop. Each one adds a separator only once it is
                // non-empty, so the first condition or assignment has no leading AND or comma.
                string sCondizioni = "";
                string sParametri = "";
                foreach (Attributo attributo in lstAttr)
                {
                    // The column name and the parameter name are derived separately. Doubling "]"
                    // keeps the name inside its square brackets, while the parameter name is
                    // sanitized. For a field "Data doc." the text gets "[Data doc.]=@Datadoc_".
                    string sNomeParametroSql = GetFormatParameterName(attributo.nomeCampo);
                    string sNomeColonnaSql = attributo.nomeCampo.Replace("]", "]]");
                    // With a key attribute "Numero" and a non-key attribute "Note", the loop ends
                    // with sCondizioni " [Numero]=@Numero" and sParametri " [Note] = @Note".
                    if (attributo.KeyCampo == true)
                    {
                        if (sCondizioni != "")
                            sCondizioni += " AND ";
                        sCondizioni += " [" + sNomeColonnaSql + "]=@" + sNomeParametroSql;
                    }
                    else
                    {
                        if (sParametri != "")
                            sParametri += " , ";
                        sParametri += " [" + sNomeColonnaSql + "] = @" + sNomeParametroSql;
                    }

                    // Every attribute gets a parameter whatever its role, starting from DBNull, so
                    // in select mode the non-key parameters are also sent even though the SELECT
                    // text never refers to them.
                    SqlParameter par = new SqlParameter("@" + sNomeParametroSql, System.DBNull.Value);
                    // A null value keeps DBNull and leaves the parameter type unset; only
                    // attributes with a value get a value and an explicit type.
                    if (attributo != null && attributo.valoreCampo != null)
                    {
                        par.Value = attributo.valoreCampo;
                        // For float fields "." is replaced with the current culture's decimal
                        // separator, so under a comma culture "12.5" is sent as the string "12,5"
                        // for the Float parameter.
                        if (attributo.TipoCampo == "V")
                        {
                            par.Value = attributo.valoreCampo.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator);
                        }
                        // The type is chosen from TipoCampo through GetSqlDbType, so an unknown
                        // code is sent as NVarChar.
                        par.SqlDbType = GetSqlDbType(attributo.TipoCampo);
                    }
                    command.Parameters.Add(par);
                }
                // The company and last-revision conditions are always appended, so the WHERE
                // clause is never empty even with no key attribute. Only rows whose [Ultima
                // Revisione] is 'S' can match.
                if (sCondizioni != "")
                    sCondizioni += " AND ";
                // The trailing space at the end of this text is what separates it from the idcampo
                // condition that the update branch appends without a leading space.
                sCondizioni += " [codiceDitta]=@codiceDitta and [Ultima Revisione]=@parametroUltRev ";
                SqlParameter parUltRev = new SqlParameter("@parametroUltRev", "S");
                parUltRev.SqlDbType = SqlDbType.NVarChar;
                command.Parameters.Add(parUltRev);
                SqlParameter parCodiceDitta = new SqlParameter("@codiceDitta", codiceDitta);
                parCodiceDitta.SqlDbType = SqlDbType.NVarChar;
                command.Parameters.Add(parCodiceDitta);

                #endregion
                // Brackets in the category name are escaped the same way as column names. A null
                // category gives the table name "[P_]".
                string sTabellaSql = sCategoria?.Replace("]", "]]");
                string strSql = "";
                if (bSelect)
                {
                    // The SELECT returns all columns of the matching rows, and their number
                    // depends on the key attributes and data supplied.
                    strSql = "select * from  [P_" + sTabellaSql + "] " +
                                        " WHERE " + sCondizioni;
                }
                else
                {
                    // With the text above, the update condition reads "... [Ultima
                    // Revisione]=@parametroUltRev and[idcampo] = @idCampo", so the update is
                    // limited to one document id as well as to the key values.
                    sCondizioni += "and[idcampo] = @idCampo";
                    SqlParameter parIdCampo = new SqlParameter("@idCampo", idDocumento);  
                    parIdCampo.SqlDbType = SqlDbType.Int;
                    command.Parameters.Add(parIdCampo);
                    #region Aggiornamento con info SALVA sulle modifiche
                    // The two audit assignments are always added. If no attribute was non-key, the
                    // SET clause holds only these two columns.
                    if (sParametri != "")
                        sParametri += " , ";
                    sParametri += "[DataUltimaModifica] = @DataUltimaModifica, [OperatoreUltimaModifica]=@OperatoreUltimaModifica";

                    #endregion
                    // The text reads "Update[P_x]SET ..."; the closing bracket ends the
                    // identifier, so no space is needed before SET.
                    strSql = " Update[P_" + sTabellaSql + "]" +
                                "SET " + sParametri + " WHERE " + sCondizioni;
                    #region Aggiornamento con info SALVA sulle modifiche
                    // The modification time is the application server's local time, not the
                    // database's clock.
                    SqlParameter parDataMod = new SqlParameter("@DataUltimaModifica", DateTime.Now);
                    parDataMod.SqlDbType = SqlDbType.DateTime;
                    command.Parameters.Add(parDataMod);
                    SqlParameter parOperatoreUltimaModifica = new SqlParameter("@OperatoreUltimaModifica", strLogin);
                    parOperatoreUltimaModifica.SqlDbType = SqlDbType.NVarChar;
                    command.Parameters.Add(parOperatoreUltimaModifica);

                    #endregion
                    

                }

                command.CommandText = strSql;
                
                // Both modes run through the reader and store its table in dtRet. The number of
                // rows affected by an update is not checked, so true is returned even when no row
                // matched.
                dtRet = TnetSql.ExecuteReader(command);

                return true;
            }
            catch (System.Exception ex)
            {
                // Same error convention as GetInfoDocumentoCSV: the exception text is appended to
                // Log and false is returned.
                Log = Log + ex.ToString(); return false;
            }

        }

        /// <summary>
        /// Crea la mappatura tra documenti fatture elettroniche e Primanota
        /// </summary>
        /// <param name="aziendaBus"></param>
        /// <param name="lstCodiciCausale"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        public static bool CreaMappaturaTipDocPrimaNota(string aziendaBus, List<short> lstCodiciCausale, out string errore)
        {
            // For each causal code the method finds the category, computes the next
            // ProgressivoTipo, skips codes already linked, inserts the link row and then the field
            // mappings. Each statement runs on its own, so a failure part-way leaves earlier
            // inserts in place.
            errore = null;
            try
            {
                // An empty list returns false with errore still null, so callers cannot tell it
                // from a failure by the message alone.
                if (lstCodiciCausale.Count == 0) return false;

                // The category lookup and the progressive number are recomputed for every code, so
                // each newly linked code receives the number that follows the previous insert.
                for (int j = 0; j < lstCodiciCausale.Count; j++)
                {
                    int codCategoria = 0;
                    int ProgressivoTipo = 0;
                    short codiceCausale = lstCodiciCausale[j];
                    DataTable dtGet = new DataTable();

                    //codice categoria fatture elettroniche
                    using (SqlCommand cmd = new SqlCommand("SELECT Codice, Descrizione FROM dbo.[TestataProspettiva]" +
                                                            " WHERE Descrizione = 'Fatture Elettroniche'"))
                    {
                        // The category is found by its exact description; when several headers
                        // share it, the first row returned supplies the code.
                        cmd.CommandType = CommandType.Text;
                        dtGet = TnetSql.ExecuteReader(cmd);
                        if (dtGet.Rows.Count > 0)
                        {
                            codCategoria = Convert.ToInt32(dtGet.Rows[0]["Codice"]);
                        }
                    }

                    // A missing category stops the whole call, including any remaining codes, with
                    // a configuration message.
                    if (codCategoria == 0)
                    {
                        errore = "Errore di configurazione: la categoria Fatture Elettroniche di Business File non è stata trovata";
                        return false;
                    }
                    //Recupero il campo ProgressivoTipo per la nuova informazione
                    using (SqlCommand cmd = new SqlCommand("SELECT max(isnull(ProgressivoTipo,0))+1 as ProgressivoTipo\r\n" +
                                                          "FROM[dbo].[BUS_LinkOggettiCategorie]\r\n" +
                                                          "WHERE CodOggetto = 'PRIMA_NOTA'\r\n" +
                                                          "  AND AziendaBusiness = " + aziendaBus.ToStringSql()))
                    {
                        // MAX over the company's PRIMA_NOTA links plus one: existing values 1, 2
                        // and 4 give 5. With no rows MAX is NULL and so is NULL+1, which reaches
                        // the code as DBNull and becomes 1.
                        cmd.CommandType = CommandType.Text;
                        dtGet = TnetSql.ExecuteReader(cmd);
                        if (dtGet.Rows.Count > 0)
                        {
                            if (dtGet.Rows[0]["ProgressivoTipo"] is DBNull)
                            {
                                ProgressivoTipo = 1;
                            }
                            else
                            {
                                ProgressivoTipo = Convert.ToInt32(dtGet.Rows[0]["ProgressivoTipo"]);
                            }
                        }
                    }
                    // A link that already exists for the company, category and causal code skips
                    // to the next code, so rerunning the method adds neither a second link nor
                    // duplicate field mappings for that code.
                    using (SqlCommand cmd = new SqlCommand("SELECT * FROM dbo.[BUS_LinkOggettiCategorie]\r\n" +
                                                           "WHERE AziendaBusiness = @aziendaBus\r\n" +
                                                           " AND CodOggetto = 'PRIMA_NOTA'\r\n" +
                                                           " AND CodCategoria = @codCategoria\t\r\n" +
                                                           " AND TipologiaOggetto = @codiceCausale"))
                    {
                        cmd.CommandType = CommandType.Text;
                        cmd.Parameters.AddWithValue("@aziendaBus", aziendaBus);
                        cmd.Parameters.AddWithValue("@codCategoria", codCategoria);
                        // The causal code is compared and stored as text in TipologiaOggetto, so
                        // the short 12 is sent as "12".
                        cmd.Parameters.AddWithValue("@codiceCausale", codiceCausale.ToString());
                        dtGet = TnetSql.ExecuteReader(cmd);
                        if (dtGet.Rows.Count > 0)
                        {
                            //Ampiamente già fatto
                            continue;
                        }
                    }
                    using (SqlCommand cmd = new SqlCommand("INSERT INTO [dbo].[BUS_LinkOggettiCategorie]\r\n" +
                                                            "([AziendaBusiness]\r\n" +
                                                            ",[CodOggetto]\r\n" +
                                                            ",[ProgressivoTipo]\r\n" +
                                                            ",[CodCategoria]\r\n" +
                                                            ",[TipologiaOggetto]\r\n" +
                                                            ",[ArchiviazioneAutomatica]\r\n" +
                                                            ",[Serie]\r\n" +
                                                            ",[FascicoloAutomatico]\r\n" +
                                                            ",[TabellaGestionale]\r\n" +
                                                            ",[ArchiviazioneConBarcode]\r\n" +
                                                            ",[Registro]\r\n" +
                                                            ",[FiltroWhere]\r\n" +
                                                            ",[wmt_Codice]\r\n" +
                                                            ",[FascicoliAutomaticiContabilizzazione]\r\n" +
                                                            ",[ArchiviazioneAutomaticaMassiva])\r\n" +
                                                        "VALUES\r\n" +
                                                            "(@aziendaBus\r\n" +
                                                            ",'PRIMA_NOTA'\r\n" +
                                                            ",@progressivoTipo\r\n" +
                                                            ",@codCategoria\r\n" +
                                                            ",@codiceCausale\r\n" +
                                                            ",'N'\r\n" +
                                                            ",'*'\r\n" +
                                                            ",'N'\r\n" +
                                                            ",'vw_lanberia_fe_hhtestmag_prinot'\r\n" +
                                                            ",'N'\r\n" +
                                                            ",'*'\r\n" +
                                                            ",''\r\n" +
                                                            ",null\r\n" +
                                                            ",'N'\r\n" +
                                                            ",'N')"))
                    {
                        // The insert reuses the same company, category and causal code values as
                        // the existence check, plus the progressive number computed above,
                        // together with fixed literal flags and a fixed view name.
                        cmd.CommandType = CommandType.Text;
                        cmd.Parameters.AddWithValue("@aziendaBus", aziendaBus);
                        cmd.Parameters.AddWithValue("@progressivoTipo", ProgressivoTipo);
                        cmd.Parameters.AddWithValue("@codCategoria", codCategoria);
                        cmd.Parameters.AddWithValue("@codiceCausale", codiceCausale.ToString());
                        int res = Convert.ToInt32(TnetSql.ExecuteScalar(cmd));

                    }
                    // Each entry is "category field description|column", split on '|'. The
                    // description is looked up in StrutturaProspettive, and the column text is
                    // stored in NomeCampoBus.
                    var f1 = new List<string> { "Numero documento|hh_numdoc",
                                                "Serie documento|hh_serie",
                                                "Anno documento|hh_anno",
                                                "Data documento|hh_xxdatdoc",
                                                "Conto cliente|hh_xxconto",
                                                "Numero registrazione|pn_numreg",
                                                "Data registrazione|pn_datreg",
                                                "Numero protocollo IVA|pn_numpro",
                                                "Serie protocollo IVA|pn_alfpro",
                                                "Registro IVA|pn_nregiva"};
                    // NumCampo is overwritten for each description found; entries not found leave
                    // it unused for that pass.
                    int NumCampo = 0;
                    for (int i = 0; i < f1.Count; i++)
                    {
                        var obj = f1[i].Split('|');
                        string NomeCampoBus = obj[0];
                        string NomeColonnaGestionale = obj[1];
                        using (SqlCommand cmd = new SqlCommand("SELECT NumCampo FROM dbo.[StrutturaProspettive] WHERE CodScheda = @codCategoria AND Descrizione = @descrizione"))
                        {
                            cmd.CommandType = CommandType.Text;
                            cmd.Parameters.AddWithValue("@codCategoria", codCategoria);
                            cmd.Parameters.AddWithValue("@descrizione", NomeCampoBus);
                            dtGet = TnetSql.ExecuteReader(cmd);
                            // A description absent from the category is skipped without error, so
                            // a category with fewer fields yields fewer mapping rows. When a
                            // description repeats, the first field number is used.
                            if (dtGet.Rows.Count > 0)
                            {
                                NumCampo = Convert.ToInt32(dtGet.Rows[0]["NumCampo"]);
                                // Mapping rows are not checked for existence here; they are only
                                // reached for codes whose link row was just inserted, and they
                                // share its ProgressivoTipo. The field number goes into
                                // CodiceCampoBed.
                                using (SqlCommand cmd2 = new SqlCommand("INSERT INTO [dbo].[BUS_Link_CampiOggetto_CampiCategoria] ([AziendaBusiness],[CodOggetto],[ProgressivoTipo],[CodCategoria],[NomeCampoBus],[CodiceCampoBed],[Serie],[Registro])\r\n" +
                                                                             "VALUES (@aziendaBus,'PRIMA_NOTA',@progressivoTipo,@codCategoria,@nomeCampoBus,@codiceCampoBed,'*','*')"))
                                {
                                    cmd2.CommandType = CommandType.Text;
                                    cmd2.Parameters.AddWithValue("@aziendaBus", aziendaBus);
                                    cmd2.Parameters.AddWithValue("@progressivoTipo", ProgressivoTipo);
                                    cmd2.Parameters.AddWithValue("@codCategoria", codCategoria);
                                    cmd2.Parameters.AddWithValue("@nomeCampoBus", NomeColonnaGestionale);
                                    cmd2.Parameters.AddWithValue("@codiceCampoBed", NumCampo);
                                    int res = Convert.ToInt32(TnetSql.ExecuteScalar(cmd2));
                                }
                            }
                        }
                    }
                }
                // Reached when every code has been handled or skipped.
                return true;
            }
            catch (Exception ex)
            {
                // The catch only records the exception text and then falls through to the false
                // return below.
                errore = ex.ToString();
            }

            return false;
        }

        /// <summary>
        /// Crea la mappatura tra documenti allegati autofatture e Primanota
        /// </summary>
        /// <param name="aziendaBus"></param>
        /// <param name="lstCodiciCausale"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        public static bool CreaMappaturaTipDocPrimaNotaAutofatture(string aziendaBus, List<short> lstCodiciCausale, out string errore)
        {
            // Follows the same steps as CreaMappaturaTipDocPrimaNota. The category may come from a
            // setting in Parametri, the view name differs, eight description/column pairs are
            // mapped and field lookups also check the header description.
            errore = null;
            try
            {
                if (lstCodiciCausale.Count == 0) return false;

                for (int j = 0; j < lstCodiciCausale.Count; j++)
                {
                    int codCategoria = 0;
                    int ProgressivoTipo = 0;
                    short codiceCausale = lstCodiciCausale[j];
                    DataTable dtGet = new DataTable();

                    //codice categoria Allegati_Autofatture
                    using (SqlCommand cmd = new SqlCommand("	SELECT		" +
                        "	    case " +
                        "       when isnull(idCategorieAllegatiAutofatture,0) = 0 then  " +
                        "       TestataProspettiva.Codice  " +
                        "       else  " +
                        "       idCategorieAllegatiAutofatture  " +
                        "       end as Codice " +
                        "   FROM TestataProspettiva " +
                        "   CROSS JOIN                        Parametri   " +
                        "   WHERE(upper(TestataProspettiva.Descrizione) = upper('Allegati_Autofatture'))"))
                    {
                        // The CROSS JOIN pairs each matching header with each row of Parametri,
                        // and the first row decides. A non-zero idCategorieAllegatiAutofatture
                        // (for example 52) overrides the header code, while 0 or NULL keeps the
                        // header's Codice. If Parametri has no rows, nothing is returned and the
                        // error below follows.
                        cmd.CommandType = CommandType.Text;
                        dtGet = TnetSql.ExecuteReader(cmd);
                        if (dtGet.Rows.Count > 0)
                        {
                            codCategoria = Convert.ToInt32(dtGet.Rows[0]["Codice"]);
                        }
                    }

                    // Zero here means either no matching header or an empty Parametri table; both
                    // give the same configuration message.
                    if (codCategoria == 0)
                    {
                        errore = "Errore di configurazione: la categoria Allegati_Autofatture di Business File non è stata trovata";
                        return false;
                    }
                    //Recupero il campo ProgressivoTipo per la nuova informazione
                    using (SqlCommand cmd = new SqlCommand("SELECT max(isnull(ProgressivoTipo,0))+1 as ProgressivoTipo\r\n" +
                                                          "FROM[dbo].[BUS_LinkOggettiCategorie]\r\n" +
                                                          "WHERE CodOggetto = 'PRIMA_NOTA'\r\n" +
                                                          "  AND AziendaBusiness = " + aziendaBus.ToStringSql()))
                    {
                        // The progressive number comes from the same company-wide PRIMA_NOTA
                        // sequence used by the electronic invoice mapping, so links created by
                        // both methods share one numbering.
                        cmd.CommandType = CommandType.Text;
                        dtGet = TnetSql.ExecuteReader(cmd);
                        if (dtGet.Rows.Count > 0)
                        {
                            if (dtGet.Rows[0]["ProgressivoTipo"] is DBNull)
                            {
                                ProgressivoTipo = 1;
                            }
                            else
                            {
                                ProgressivoTipo = Convert.ToInt32(dtGet.Rows[0]["ProgressivoTipo"]);
                            }
                        }
                    }
                    using (SqlCommand cmd = new SqlCommand("SELECT * FROM dbo.[BUS_LinkOggettiCategorie]\r\n" +
                                                           "WHERE AziendaBusiness = @aziendaBus\r\n" +
                                                           " AND CodOggetto = 'PRIMA_NOTA'\r\n" +
                                                           " AND CodCategoria = @codCategoria\t\r\n" +
                                                           " AND TipologiaOggetto = @codiceCausale"))
                    {
                        // The existence check is the same as in the other mapping method, so a
                        // code already linked to this category is skipped entirely.
                        cmd.CommandType = CommandType.Text;
                        cmd.Parameters.AddWithValue("@aziendaBus", aziendaBus);
                        cmd.Parameters.AddWithValue("@codCategoria", codCategoria);
                        cmd.Parameters.AddWithValue("@codiceCausale", codiceCausale.ToString());
                        dtGet = TnetSql.ExecuteReader(cmd);
                        if (dtGet.Rows.Count > 0)
                        {
                            //Ampiamente già fatto
                            continue;
                        }
                    }
                    using (SqlCommand cmd = new SqlCommand("INSERT INTO [dbo].[BUS_LinkOggettiCategorie]\r\n" +
                                                            "([AziendaBusiness]\r\n" +
                                                            ",[CodOggetto]\r\n" +
                                                            ",[ProgressivoTipo]\r\n" +
                                                            ",[CodCategoria]\r\n" +
                                                            ",[TipologiaOggetto]\r\n" +
                                                            ",[ArchiviazioneAutomatica]\r\n" +
                                                            ",[Serie]\r\n" +
                                                            ",[FascicoloAutomatico]\r\n" +
                                                            ",[TabellaGestionale]\r\n" +
                                                            ",[ArchiviazioneConBarcode]\r\n" +
                                                            ",[Registro]\r\n" +
                                                            ",[FiltroWhere]\r\n" +
                                                            ",[wmt_Codice]\r\n" +
                                                            ",[FascicoliAutomaticiContabilizzazione]\r\n" +
                                                            ",[ArchiviazioneAutomaticaMassiva])\r\n" +
                                                        "VALUES\r\n" +
                                                            "(@aziendaBus\r\n" +
                                                            ",'PRIMA_NOTA'\r\n" +
                                                            ",@progressivoTipo\r\n" +
                                                            ",@codCategoria\r\n" +
                                                            ",@codiceCausale\r\n" +
                                                            ",'N'\r\n" +
                                                            ",'*'\r\n" +
                                                            ",'N'\r\n" +
                                                            ",'vw_lanberia_fe_prinot_anagra'\r\n" +
                                                            ",'N'\r\n" +
                                                            ",'*'\r\n" +
                                                            ",''\r\n" +
                                                            ",null\r\n" +
                                                            ",'N'\r\n" +
                                                            ",'N')"))
                    {
                        // Parameters match the existence check, so the inserted row is the one the
                        // check would find on a later run.
                        cmd.CommandType = CommandType.Text;
                        cmd.Parameters.AddWithValue("@aziendaBus", aziendaBus);
                        cmd.Parameters.AddWithValue("@progressivoTipo", ProgressivoTipo);
                        cmd.Parameters.AddWithValue("@codCategoria", codCategoria);
                        cmd.Parameters.AddWithValue("@codiceCausale", codiceCausale.ToString());
                        int res = Convert.ToInt32(TnetSql.ExecuteScalar(cmd));

                    }
                    // The same "description|column" format as above, here with eight pairs.
                    var f1 = new List<string> { "Data Registrazione|pn_datreg",
                                                "Numero Registrazione|pn_numreg",
                                                "Numero Documento Fornitore|numdocfornitore",
                                                "Data Documento Fornitore|pn_datdoc",
                                                "Partita Iva Fornitore|an_pariva",
                                                "Codice Fiscale Fornitore|an_codfis",
                                                "Conto Fornitore|an_conto",
                                                "Denominazione Fornitore|an_descr1"};
                    int NumCampo = 0;
                    for (int i = 0; i < f1.Count; i++)
                    {
                        var obj = f1[i].Split('|');
                        string NomeCampoBus = obj[0];
                        string NomeColonnaGestionale = obj[1];
                        using (SqlCommand cmd = new SqlCommand(" SELECT NumCampo" +
                            "   FROM dbo.[StrutturaProspettive]" +
                            " INNER JOIN                   TestataProspettiva ON StrutturaProspettive.CodScheda = TestataProspettiva.Codice " +
                            " WHERE  (upper (TestataProspettiva.Descrizione) = upper('Allegati_Autofatture')) " +
                            "        and CodScheda = @codCategoria AND StrutturaProspettive.Descrizione = @descrizione"))
                        {
                            // The join also requires the header description, so when Parametri
                            // overrides the category with a code whose header has another
                            // description, no field matches and no mapping rows are written.
                            cmd.CommandType = CommandType.Text;
                            cmd.Parameters.AddWithValue("@codCategoria", codCategoria);
                            cmd.Parameters.AddWithValue("@descrizione", NomeCampoBus);
                            dtGet = TnetSql.ExecuteReader(cmd);
                            if (dtGet.Rows.Count > 0)
                            {
                                // As above, each found field adds one mapping row tied to the new
                                // link's ProgressivoTipo and category.
                                NumCampo = Convert.ToInt32(dtGet.Rows[0]["NumCampo"]);
                                using (SqlCommand cmd2 = new SqlCommand("INSERT INTO [dbo].[BUS_Link_CampiOggetto_CampiCategoria] ([AziendaBusiness],[CodOggetto],[ProgressivoTipo],[CodCategoria],[NomeCampoBus],[CodiceCampoBed],[Serie],[Registro])\r\n" +
                                                                             "VALUES (@aziendaBus,'PRIMA_NOTA',@progressivoTipo,@codCategoria,@nomeCampoBus,@codiceCampoBed,'*','*')"))
                                {
                                    cmd2.CommandType = CommandType.Text;
                                    cmd2.Parameters.AddWithValue("@aziendaBus", aziendaBus);
                                    cmd2.Parameters.AddWithValue("@progressivoTipo", ProgressivoTipo);
                                    cmd2.Parameters.AddWithValue("@codCategoria", codCategoria);
                                    cmd2.Parameters.AddWithValue("@nomeCampoBus", NomeColonnaGestionale);
                                    cmd2.Parameters.AddWithValue("@codiceCampoBed", NumCampo);
                                    int res = Convert.ToInt32(TnetSql.ExecuteScalar(cmd2));
                                }
                            }
                        }
                    }
                }
                // Success covers both codes that were linked and codes skipped as already linked.
                return true;
            }
            catch (Exception ex)
            {
                // The exception text is stored and the method falls through to false.
                errore = ex.ToString();
            }

            return false;
        }

        /// <summary>
        /// Effettua un controllo sul salvataggio dell'ultimo documento effettuato da BUSINESS FILE
        /// </summary>
        /// <returns></returns>
        public static System.Data.DataTable GetControllaEsistenzaBusSalvataggioDoc(string nomiCampiChiaveBus)
        {
            // The column list is placed verbatim into the SELECT. The row read is the one with the
            // highest Id; on an empty table the subquery gives NULL, IsNull turns it into 0, and
            // only a row with Id 0 could match.
            DataTable dtb = TnetSql.ExecuteReader("SELECT " + nomiCampiChiaveBus + @" FROM BUS_SalvataggioDoc WHERE Id=IsNull((SELECT MAX([Id]) FROM BUS_SalvataggioDoc),0)");

            // An empty result is returned as null rather than as an empty table.
            if (dtb.Rows.Count > 0) return dtb;
            return null;
        }

        /// <summary>
        /// Recupera i dati di connessione al gestionale specificato (o di tutto il gestionale nel caso di bPerAssociazioneTabelleDiBase = false)
        /// a partire dal codice della Ditta Business File o dal codice della Ditta nel gestionale
        /// </summary>
        /// <param name="codiceDitta">codice da ricercare</param>
        /// <returns></returns>
        public static DataTable GetConnessioneAGestionale(bool bPerAssociazioneTabelleDiBase, string codiceDitta)
        {
            // In the first branch the code is matched against BUS_Ditte.DittaBed and joined to
            // that company's connections, adding DittaBusiness; in the second it is matched
            // directly against BUS_Connessioni.AziendaBusiness. Both bind the same value.
            string Query = string.Empty;
            string valoreDitta = string.Empty;

            //La query è fatta così perchè il gestionale è un database a parte dove non c'è il join per associazioni da fare
            if (bPerAssociazioneTabelleDiBase)
            {
                Query = "SELECT D.DittaBusiness,C.* FROM BUS_Ditte D JOIN BUS_Connessioni C ON D.AziendaBusiness = C.AziendaBusiness WHERE D.DittaBed=@codiceDitta";
                valoreDitta = codiceDitta;
            }
            else
            {
                Query = "SELECT * FROM BUS_Connessioni WHERE AziendaBusiness=@codiceDitta";
                valoreDitta = codiceDitta;
            }

            SqlCommand cmd = new SqlCommand(Query);
            cmd.Parameters.AddWithValue("@codiceDitta", valoreDitta);

            DataTable dtb = TnetSql.ExecuteReader(cmd);

            // Returns null when nothing matches, so callers check for null rather than for zero
            // rows.
            if (dtb.Rows.Count > 0) return dtb;
            return null;
        }

        public static DataTable GetAssociazioneCampiCategoria(string codAzienda, string codOggetto, int progressivoTipo, int codCategoria, string serie, string registro)
        {
            // Joins each mapping row to its field definition through category code and field
            // number, returning the mapped column with the field's description, type and length.
            // The two integers are placed in the text and the strings are bound as parameters.
            SqlCommand cmd = new SqlCommand("SELECT A.NomeCampoBus, C.Descrizione, C.Tipo, C.Lunghezza FROM BUS_Link_CampiOggetto_CampiCategoria A " +
                                                    "JOIN StrutturaProspettive C ON A.CodCategoria = C.CodScheda AND A.CodiceCampoBed = C.numCampo " +
                                                    "WHERE A.AziendaBusiness = @codAzienda AND A.CodOggetto = @codOggetto AND " +
                                                    "A.ProgressivoTipo = " + progressivoTipo + " AND A.CodCategoria = " + codCategoria + " AND A.Serie = @serie" +
                                                    " AND A.Registro = @registro");
            // Null strings become empty text, so a null argument matches rows holding '' instead
            // of being compared with SQL NULL, which matches nothing.
            cmd.Parameters.AddWithValue("@codAzienda", codAzienda ?? "");
            cmd.Parameters.AddWithValue("@codOggetto", codOggetto ?? "");
            cmd.Parameters.AddWithValue("@serie", serie ?? "");
            cmd.Parameters.AddWithValue("@registro", registro ?? "");
            DataTable dtb = TnetSql.ExecuteReader(cmd);

            // No mapping rows gives null, not an empty table.
            if (dtb.Rows.Count > 0) return dtb;
            return null;
        }

        public static DataTable GetCampiUnivociMappati(string codAzienda, string codOggetto, int progressivoTipo, int codCategoria, string serie, string registro)
        {
            // Lists the mandatory, visible fields of the category that have no mapping yet for the
            // given company, object, progressive, series and register, ordered by Univoco
            // descending. With NOT IN, a NULL CodiceCampoBed in the subquery makes the list empty.
            SqlCommand cmd = new SqlCommand(@"SELECT * FROM StrutturaProspettive WHERE CodScheda = " + codCategoria + " AND Obbligatorio = 'S' " +
                                                    " AND Visibile = 'S' AND NumCampo NOT IN (SELECT CodiceCampoBed FROM BUS_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = @codAzienda " +
                                                    " AND CodOggetto = @codOggetto AND ProgressivoTipo = " + progressivoTipo + " AND CodCategoria = " + codCategoria +
                                                    " AND Serie = @serie AND Registro = @registro) ORDER BY Univoco DESC");
            // Same null-to-empty rule as GetAssociazioneCampiCategoria for the four text filters.
            cmd.Parameters.AddWithValue("@codAzienda", codAzienda ?? "");
            cmd.Parameters.AddWithValue("@codOggetto", codOggetto ?? "");
            cmd.Parameters.AddWithValue("@serie", serie ?? "");
            cmd.Parameters.AddWithValue("@registro", registro ?? "");
            DataTable dtb = TnetSql.ExecuteReader(cmd);

            if (dtb.Rows.Count > 0) return dtb;
            return null;
        }

        public static bool EsistenzaCampoInTabella(string nomeCampoGestionale, string tabellaGestionale, out Type tipoCampo)
        {
            try
            {
                // WHERE 1 = 0 returns no rows but still carries the column schema, so the type of
                // the single column can be read without fetching data. Brackets in both names are
                // escaped.
                DataTable dtb = TnetSql.ExecuteReader("SELECT [" + nomeCampoGestionale?.Replace("]", "]]") + "] FROM [" + tabellaGestionale?.Replace("]", "]]") + "] WHERE 1 = 0");

                // The column's .NET type comes from the reader's schema, for example string for a
                // varchar column.
                tipoCampo = dtb.Columns[0].DataType;
                return true;
            }
            catch (Exception)
            {
                // Any exception, such as a missing table or column, gives false with a null type;
                // the cause is not reported.
                tipoCampo = null;
                return false;
            }
        }

        public static SqlCommand GetCommandLinkTabBaseTabGestionaleDuplica(string AziendaBusinessOrigine, string AziendaBusinessDestinazione)
        {
            // Copies every table link of the origin company under the destination code. The
            // command is only built here, and nothing checks for existing rows, so running it
            // twice duplicates them.
            string Query = "INSERT INTO BUS_LinkTabBaseTabGestionale (AziendaBusiness, CodTabBase, DescrTabBase, TabellaGestionale, FiltroWhere, CampoCodiceDittaGestionale, Attivo) " +
                            "SELECT @AziendaBusinessDestinazione, CodTabBase, DescrTabBase, TabellaGestionale, FiltroWhere, CampoCodiceDittaGestionale, Attivo " +
                            "FROM BUS_LinkTabBaseTabGestionale WHERE AziendaBusiness=@AziendaBusinessOrigine";

            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = Query;
            SqlParameter par1 = new SqlParameter("@AziendaBusinessOrigine", AziendaBusinessOrigine);
            cmd.Parameters.Add(par1);
            SqlParameter par2 = new SqlParameter("@AziendaBusinessDestinazione", AziendaBusinessDestinazione);
            cmd.Parameters.Add(par2);

            return cmd;
        }
        /// <summary>
        /// Builds the field-level counterpart of the table-link copy, with the same origin and
        /// destination rules; it too is returned without being run.
        /// </summary>
        public static SqlCommand GetCommandCampiTabBaseCampiGestionaleDuplica(string AziendaBusinessOrigine, string AziendaBusinessDestinazione)
        {
            string Query = "INSERT INTO BUS_LinkCampiTabBaseCampiGestionale (AziendaBusiness, CodTabBase, CodCampoTabBase, DescrCampoTabBase, CampoTabellaGestionale)" +
                            " SELECT @AziendaBusinessDestinazione, CodTabBase, CodCampoTabBase, DescrCampoTabBase, CampoTabellaGestionale " +
                            " FROM BUS_LinkCampiTabBaseCampiGestionale WHERE AziendaBusiness=@AziendaBusinessOrigine";

            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = Query;
            SqlParameter par1 = new SqlParameter("@AziendaBusinessOrigine", AziendaBusinessOrigine);
            cmd.Parameters.Add(par1);
            SqlParameter par2 = new SqlParameter("@AziendaBusinessDestinazione", AziendaBusinessDestinazione);
            cmd.Parameters.Add(par2);

            return cmd;
        }

        public static SqlCommand GetCommandDitteAssociabili(string idAziendaBusiness)
        {
            SqlCommand cmd = new SqlCommand();
            // The LEFT JOIN keeps companies with no BUS_Ditte row (AziendaBusiness IS NULL) plus
            // those already linked to the given business company; companies linked only to other
            // business companies are excluded.
            cmd.CommandText = @" SELECT     Ditte.Codice,Ditte.Descrizione 
 FROM    Ditte LEFT OUTER JOIN BUS_Ditte ON Ditte.Codice = BUS_Ditte.DittaBed
WHERE  BUS_Ditte.AziendaBusiness IS NULL OR 
 BUS_Ditte.AziendaBusiness = @AziendaBusiness ";
            SqlParameter par = new SqlParameter("@AziendaBusiness", idAziendaBusiness);
            cmd.Parameters.Add(par);

            return cmd;
        }

        /// <summary>
        /// Without an argument only companies with no link at all are listed.
        /// </summary>
        public static SqlCommand GetCommandDitteAssociabili()
        {
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = @" SELECT     Ditte.Codice,Ditte.Descrizione 
 FROM    Ditte LEFT OUTER JOIN BUS_Ditte ON Ditte.Codice = BUS_Ditte.DittaBed
WHERE  BUS_Ditte.AziendaBusiness IS NULL  ";
            return cmd;
        }

        public static bool SetFE_SendSFTP(string idDb, string par_CoddittaBusiness, string par_ie_nome_fattura, string par_ie_id_sdi, ref string err)
        {
            try
            {
                // Sets ie_selezionaSftp to 2 on the invoice rows matching company, file name and
                // id, on the database chosen by idDb. The id arrives as a string but is typed Int,
                // so a non-numeric value fails at execution and is reported as false with the
                // message.
                SqlCommand cmd = new SqlCommand("update LANBERIA_FEPA_Fatture set ie_selezionaSftp =2 " +
                " where codditt =@codditt and " +
                " ie_nome_fattura= @ie_nome_fattura and ie_id_sdi=@ie_id_sdi");
                cmd.Parameters.Add(new SqlParameter("@codditt", SqlDbType.VarChar)).Value = par_CoddittaBusiness;
                cmd.Parameters.Add(new SqlParameter("@ie_nome_fattura", SqlDbType.VarChar)).Value = par_ie_nome_fattura;
                cmd.Parameters.Add(new SqlParameter("@ie_id_sdi", SqlDbType.Int)).Value = par_ie_id_sdi;
                TnetSql.ExecuteNonQuery(cmd, idDb);
                return true;
            }
            catch (Exception ex) { err = ex.Message; return false; }
        }

        public static bool GetFE_SendSFTP(string idDb, string CoddittaBusiness, string codiceDittaBF, ref DataTable dtRet, ref string err)
        {
            try
            {
                // The result schema is built first, so a true return always comes with these four
                // columns even if no row is added. Values added later are converted to Int64 or
                // string on insertion.
                dtRet = new DataTable();
                dtRet.Columns.Add(new DataColumn("categoria", System.Type.GetType("System.Int64")));
                dtRet.Columns.Add(new DataColumn("idCampo", System.Type.GetType("System.Int64")));
                dtRet.Columns.Add(new DataColumn("ie_nome_fattura", System.Type.GetType("System.String")));
                dtRet.Columns.Add(new DataColumn("ie_id_sdi", System.Type.GetType("System.String")));

                // Reads invoices flagged 1 for the company on the idDb database; apostrophes in
                // the company code are doubled to keep the literal intact.
                var dtstep1 = TnetSql.ExecuteReader("SELECT ie_nome_fattura ,ie_id_sdi " +
                        " FROM [LANBERIA_FEPA_Fatture] " +
                        " where codditt = '" + CoddittaBusiness?.Replace("'", "''") + "' and" +
                        "[ie_selezionaSftp] = 1", idDb);
                DataTable dtstep2 = new DataTable();

                // No flagged invoice returns false with a message, so false here does not always
                // mean an exception.
                if (dtstep1 == null || dtstep1.Rows.Count == 0)
                {
                    err = "Nessuna fattura da inviare";
                    return false;
                }

                for (int i = 0; i < dtstep1.Rows.Count; i++)
                {
                    // Each flagged invoice is looked up among the principal saved documents by
                    // file name and id. This query runs without idDb, and idDb is bound as
                    // AziendaBusiness.
                    SqlCommand cmdStep2 = new SqlCommand("SELECT CodiceCategoria,ChiaveRecordCategoria " +
                            "  FROM [BUS_SalvataggioDoc] " +
                            "  where [AziendaBusiness] = @aziendaBusiness and PRINCIPALE='S'" +
                            "and ie_nome_fattura=@ie_nome_fattura" +
                            " and ie_id_sdi=@ie_id_sdi");
                    cmdStep2.Parameters.AddWithValue("@aziendaBusiness", idDb ?? "");
                    cmdStep2.Parameters.AddWithValue("@ie_nome_fattura", dtstep1.Rows[i]["ie_nome_fattura"]?.ToString() ?? "");
                    cmdStep2.Parameters.AddWithValue("@ie_id_sdi", dtstep1.Rows[i]["ie_id_sdi"]?.ToString() ?? "");
                    dtstep2 = TnetSql.ExecuteReader(cmdStep2);
                    // Every matching saved document adds one output row, so an invoice with two
                    // principal records yields two rows. An invoice with none only appends a
                    // warning line to err, and the method still returns true.
                    if (dtstep2 != null && dtstep2.Rows.Count > 0)
                    {
                        for (int j = 0; j < dtstep2.Rows.Count; j++)
                        {
                            dtRet.Rows.Add(dtstep2.Rows[j]["CodiceCategoria"],
                                dtstep2.Rows[j]["ChiaveRecordCategoria"],
                                dtstep1.Rows[i]["ie_nome_fattura"],
                                dtstep1.Rows[i]["ie_id_sdi"]);
                        }
                    }
                    else
                        err += "Attenzione per la fe:" + dtstep1.Rows[i]["ie_nome_fattura"]?.ToString() + " non è stata tovata corrispondenza in buisenssfile." + Environment.NewLine;
                }
                return true;
            }
            catch (Exception ex) { err = ex.Message; return false; }
        }

        public static bool BusIsIntegrato(string idDb, ref string err)
        {
            try
            {
                // Reads the integration option from the REGPROP registry of the idDb database.
                var dtstep1 = TnetSql.ExecuteReader("SELECT rp_valprop " +
                        " FROM [REGPROP] " +
                        " where[rp_liv1] = 'OPZIONI' and" +
                        "[rp_nomprop] = 'TNET_BusinessFileAttivoAll'", idDb);

                // Only an existing row whose value is "N", in any case, disables integration. A
                // missing row, a DBNull value (whose text is empty) or any other text counts as
                // enabled, while an exception also returns false.
                if (dtstep1.Rows.Count > 0 && dtstep1.Rows[0]["rp_valprop"] != null && dtstep1.Rows[0]["rp_valprop"].ToString().ToUpper() == "N")
                {
                    return false;
                }
                return true;
            }
            catch (Exception ex) { err = ex.Message; return false; }
        }

        public static bool BusGetValoreGGMaxGiorniFAEP(string idDb, ref string valoreRegistro, ref string err)
        {
            try
            {
                // Reads the maximum-days setting. SQL Server ignores trailing spaces when
                // comparing with =, so the space at the end of the name still matches a property
                // stored without it.
                var dtstep1 = TnetSql.ExecuteReader(" select rp_valprop from REGPROP "
                         + " where rp_liv1 = 'bnqqfaep' and rp_liv2 = 'opzioni' "
                         + " and rp_nomprop = 'GGMaxLettura '", idDb);

                // When no row exists valoreRegistro keeps whatever the caller passed in, and true
                // is still returned; a DBNull value gives empty text.
                if (dtstep1.Rows.Count > 0 && dtstep1.Rows[0]["rp_valprop"] != null)
                {
                    valoreRegistro = dtstep1.Rows[0]["rp_valprop"].ToString();
                }
                return true;
            }
            catch (Exception ex) { err = ex.ToString(); return false; }
        }

        public static bool BusIntegrazione(bool bAttiva, string idDb, ref string err)
        {
            try
            {
                // Three commands run in one transaction, in order: ensure the OPZIONI directory
                // row, ensure the property exists with 'S', then set it to the requested value.
                // The insert must come before the update, or on a fresh database the update would
                // find no row.
                TnetSqlCommandCollection lstCmd = new TnetSqlCommandCollection();
                SqlCommand cmd = new SqlCommand();
                cmd.CommandText = "IF NOT EXISTS(" +
                                "SELECT  *" +
                                "  FROM [REGDIR]" +
                                " where [rd_liv1] = 'OPZIONI'" +
                                ") " +
                                "  BEGIN " +
                                "      INSERT INTO[REGDIR](" +
                                " [rd_liv1],[rd_liv2],[rd_liv3],[rd_diput],[rd_dipaz] " +
                                ",[rd_diptdoc])" +
                                "      VALUES('OPZIONI', '.', " +
                                "     '.', " +
                                "      'N', " +
                                "      'N','N')" +
                                "  END ";
                lstCmd.AddCommand(cmd);

                SqlCommand cmd2 = new SqlCommand();
                cmd2.CommandText = "  IF NOT EXISTS(" +
                  "SELECT  *" +
                  "  FROM [REGPROP]" +
                  " where[rp_liv1] = 'OPZIONI' and[rp_nomprop] = 'TNET_BusinessFileAttivoAll'" +
                  ") " +
                  "  BEGIN " +
                  "      INSERT INTO[REGPROP](" +
                  " [rp_liv1],[rp_liv2],[rp_liv3],[rp_idut],[rp_idaz],[rp_idtdoc],[rp_nomprop] " +
                  ",[rp_valprop])" +
                  "      VALUES( 'OPZIONI', '.', " +
                  "     '.', " +
                  "      '', " +
                  "      '', " +
                  "        '' " +
                  "      ,'TNET_BusinessFileAttivoAll' " +
                  "      ,'S')" +
                  "  END";
                lstCmd.AddCommand(cmd2);
                // The value is always "S" or "N", so on a fresh database asking to disable first
                // inserts 'S' and then the third command sets it to 'N'.
                string IAtt = "S";
                if (!bAttiva)
                {
                    IAtt = "N";
                }
                SqlCommand cmd3 = new SqlCommand();
                cmd3.CommandText = "   update[REGPROP]" +
                  " " +
                  "   set[rp_valprop]='" + IAtt + "' " +
                  " where[rp_liv1]='OPZIONI' and " +
                  "[rp_nomprop]='TNET_BusinessFileAttivoAll'";
                lstCmd.AddCommand(cmd3);
                // All three commands are passed together with false in the position that
                // ExcuteByXML uses for its simulation flag.
                TnetSql.ExecuteTransaction(lstCmd, false, idDb);
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return false;
            }

        }


        public static bool BusCreaMenuFE(string idLivelloPadre, string idDb, ref string err)
        {
            try
            {
                // Six commands run in one transaction: the level-1 parent entry, a refresh of its
                // MnCodstringa, then five level-2 entries, each inserted if missing or else
                // updated by its MnProgr code. Running it again updates descriptions instead of
                // adding rows.
                TnetSqlCommandCollection lstCmd = new TnetSqlCommandCollection();
                SqlCommand cmd = new SqlCommand();
                // The parent row is looked up by level code only, with MnLiv2 and MnLiv3 both 0,
                // so an existing parent is left untouched by this command.
                cmd.CommandText = @"IF NOT EXISTS(select * from
                             [MENUPOP]
                            where[MnLiv1] = @codLivelloPadre and[MnLiv2] = 0 and[MnLiv3] = 0) 
                                     BEGIN   
                                           INSERT INTO
                                           [MENUPOP]([MnLivello]
                                            ,[MnLiv1]
                                           ,       [MnLiv2],[MnLiv3],[MnDescr],
                                            MnProgr,[MnLungcodice],[MnLungdescr],[MnCodstringa],[MnSw],[MnChlocdit])
		    	   VALUES('1', @codLivelloPadre,'00',
                                '00',
                                    'Fatturazione elettronica',
                                    @NomeSubMenu,
                                      0
                                    ,          0
                                             ,
                                         'S'
                                      , 'Business',
                                     'N') 
                                    END ";
                SqlParameter parMnLiv1 = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                parMnLiv1.Value = idLivelloPadre;
                cmd.Parameters.Add(parMnLiv1);

                SqlParameter parMnDescr = new SqlParameter("@NomeSubMenu", SqlDbType.NVarChar);
                // The submenu code is "SUBM" plus the parent id plus "00", so parent "05" gives
                // "SUBM0500". A null id throws here, and the catch below reports it.
                parMnDescr.Value = "SUBM" + idLivelloPadre.ToString() + "00";
                cmd.Parameters.Add(parMnDescr);
                lstCmd.AddCommand(cmd);

                SqlCommand cmd1 = new SqlCommand();
                // Sets MnCodstringa to 'S' on the parent only when its code, submenu name and
                // description all match those this method inserts.
                cmd1.CommandText = @"IF  EXISTS(select * from
                             [MENUPOP]
                            where[MnLiv1] = @codLivelloPadre and  MnProgr=@NomeSubMenu and MnDescr='Fatturazione elettronica' and[MnLiv2] = 0 and[MnLiv3] = 0) 
                                     BEGIN     
                        Update MENUPOP set   MnCodstringa='S' where  [MnLiv1] = @codLivelloPadre and  MnProgr=@NomeSubMenu and MnDescr='Fatturazione elettronica' and[MnLiv2] = 0 and[MnLiv3] = 0   
                                    END ";
                // Each command receives new parameter objects, because an SqlParameter can belong
                // to only one parameter collection at a time.
                SqlParameter parMnLiv1a = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                parMnLiv1a.Value = idLivelloPadre;
                cmd1.Parameters.Add(parMnLiv1a);

                SqlParameter parMnDescra = new SqlParameter("@NomeSubMenu", SqlDbType.NVarChar);
                parMnDescra.Value = "SUBM" + idLivelloPadre.ToString() + "00";
                cmd1.Parameters.Add(parMnDescra);
                lstCmd.AddCommand(cmd1);

                SqlCommand cmd2 = new SqlCommand();
                // The next MnLiv2 is the highest level-2 value under the parent plus one, padded
                // to two digits: a highest value of 3 gives "04", none gives "01", and 99 gives
                // "100", which the RIGHT call cuts to "00".
                cmd2.CommandText = @"IF NOT EXISTS (select * from  [MENUPOP] where [MnLiv1]=@codLivelloPadre and MnProgr='BNQQCLIU'  )
                                        BEGIN
                                    Declare @codLivello as nvarchar (2)
                                        select @codLivello  =right(replicate('0', 2) + cast(isnull(Max(MnLiv2), '0') 
                                        +1 as varchar),2)
                                    from[MENUPOP] where [MnLiv1] = @codLivelloPadre and[MnLivello] = 2
               INSERT INTO[MENUPOP]([MnLivello]
                                            ,[MnLiv1]
                                           ,       [MnLiv2],[MnLiv3],[MnDescr],
                                            MnProgr,[MnLungcodice],[MnLungdescr],[MnCodstringa],[MnSw],[MnChlocdit])
			    VALUES('2', @codLivelloPadre,@codLivello,
                                '00',      
                                'Clienti fatt.elettronica',
                                'BNQQCLIU',
                                      0
                                    ,          0
                                             ,
                                         'S'
                                      , 'Business',
                                     'N') 
                                END 
                  ELSE
                        BEGIN
                                update[MENUPOP]  set[MnDescr]='Clienti fatt.elettronica', MnCodstringa='S'
				 where[MnLiv1]=@codLivelloPadre and MnProgr='BNQQCLIU'
			END 
                                    ";
                SqlParameter parMnLiv12 = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                parMnLiv12.Value = idLivelloPadre;
                cmd2.Parameters.Add(parMnLiv12);
                // The level-2 commands run in the order added, so entries inserted earlier in the
                // transaction are already counted by the MAX of the later ones and receive
                // consecutive numbers.
                lstCmd.AddCommand(cmd2);

                SqlCommand cmd3 = new SqlCommand();
                cmd3.CommandText = @"
    IF NOT EXISTS(select* from  [MENUPOP] where[MnLiv1]= @codLivelloPadre and MnProgr = 'BNQQCOFE')
                        BEGIN  Declare @codLivello as nvarchar (2)
                        select @codLivello  =right(replicate('0', 2) + cast(isnull(Max(MnLiv2), '0') 
                                        +1 as varchar),2)
                                    from[MENUPOP] where [MnLiv1] = @codLivelloPadre and[MnLivello] = 2
                INSERT INTO[MENUPOP]([MnLivello],[MnLiv1],
                                       [MnLiv2],[MnLiv3],[MnDescr],
                MnProgr,[MnLungcodice],[MnLungdescr],[MnCodstringa],[MnSw],[MnChlocdit])
                VALUES('2', @codLivelloPadre,@codLivello,
                                '00',      
                                'Consolle fatture attive',
                                'BNQQCOFE',
                                      0
                                    ,          0
                                            ,
                                         'S'
                                      , 'Business',
                                         'N')
		    end
		    ELSE
                        BEGIN
                                update[MENUPOP]  set[MnDescr]='Consolle fatture attive'
                                , MnCodstringa='S'
				 where[MnLiv1]=@codLivelloPadre and MnProgr='BNQQCOFE'
			END 
                                    ";
                SqlParameter parMnLiv13 = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                parMnLiv13.Value = idLivelloPadre;
                cmd3.Parameters.Add(parMnLiv13);
                // Same insert-or-update pattern, keyed only on the parent code and the fixed
                // MnProgr value, not on the level.
                lstCmd.AddCommand(cmd3);


                SqlCommand cmd4 = new SqlCommand();
                cmd4.CommandText = @"
        IF NOT EXISTS(select* from  [MENUPOP] where[MnLiv1]= @codLivelloPadre and MnProgr = 'BNQQFAEP')
                            BEGIN  Declare @codLivello as nvarchar (2)
            select @codLivello  =right(replicate('0', 2) + cast(isnull(Max(MnLiv2), '0') 
                                        +1 as varchar),2)
                                    from[MENUPOP] where [MnLiv1] = @codLivelloPadre and[MnLivello] = 2
            INSERT INTO[MENUPOP]([MnLivello],[MnLiv1],
                                       [MnLiv2],[MnLiv3],[MnDescr],
                MnProgr,[MnLungcodice],[MnLungdescr],[MnCodstringa],[MnSw],[MnChlocdit])
                VALUES('2', @codLivelloPadre,@codLivello,
                                '00',
                                'Consolle fatture passive',
                        'BNQQFAEP',
                                      0
                                    ,          0
                                             ,
                                         'S'
                                      , 'Business',
                                    'N')
                       end
                ELSE
                           BEGIN 
                        update[MENUPOP]  set[MnDescr]='Consolle fatture passive'
                        , MnCodstringa='S'
				 where[MnLiv1]=@codLivelloPadre and MnProgr='BNQQFAEP'
			END 
                                    ";
                SqlParameter parMnLiv14 = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                parMnLiv14.Value = idLivelloPadre;
                cmd4.Parameters.Add(parMnLiv14);
                // Same pattern for another fixed entry code; an existing row only gets its
                // description and MnCodstringa refreshed.
                lstCmd.AddCommand(cmd4);


                SqlCommand cmd5 = new SqlCommand();
                cmd5.CommandText = @"
        IF NOT EXISTS(select* from  [MENUPOP] where[MnLiv1]= @codLivelloPadre and MnProgr = 'BNQQARCA')
                            BEGIN  Declare @codLivello as nvarchar (2)
            select @codLivello  =right(replicate('0', 2) + cast(isnull(Max(MnLiv2), '0') 
                                        +1 as varchar),2)
                                    from[MENUPOP] where [MnLiv1] = @codLivelloPadre and[MnLivello] = 2
            INSERT INTO[MENUPOP]([MnLivello],[MnLiv1],
                                       [MnLiv2],[MnLiv3],[MnDescr],
                MnProgr,[MnLungcodice],[MnLungdescr],[MnCodstringa],[MnSw],[MnChlocdit])
                VALUES('2', @codLivelloPadre,@codLivello,
                                '00',      
                                'Anagrafica articoli carburanti',
                        'BNQQARCA',
                                      0
                                    ,          0
                                             ,
                                         'S'
                                      , 'Business',
                                     'N')
                       end
                ELSE
                           BEGIN 
                        update[MENUPOP]  set[MnDescr]='Anagrafica articoli carburanti'
                        , MnCodstringa='S'
				 where[MnLiv1]=@codLivelloPadre and MnProgr='BNQQARCA'
			END 
                                    ";
                SqlParameter parMnLiv15 = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                parMnLiv15.Value = idLivelloPadre;
                cmd5.Parameters.Add(parMnLiv15);
                // Same pattern again; the MnLiv2 of an existing entry is never renumbered.
                lstCmd.AddCommand(cmd5);



                SqlCommand cmd6 = new SqlCommand();
                cmd6.CommandText = @"
        IF NOT EXISTS(select * from[MENUPOP] where[MnLiv1] = @codLivelloPadre and MnProgr = 'BNQQMAPT')
                    BEGIN  Declare @codLivello as nvarchar (2)
            select @codLivello  =right(replicate('0', 2) + cast(isnull(Max(MnLiv2), '0') 
                                        +1 as varchar),2)
                                    from[MENUPOP] where [MnLiv1] = @codLivelloPadre and[MnLivello] = 2
            INSERT INTO[MENUPOP]([MnLivello],[MnLiv1],
                                       [MnLiv2],[MnLiv3],[MnDescr],
                MnProgr,[MnLungcodice],[MnLungdescr],[MnCodstringa],[MnSw],[MnChlocdit])
                VALUES('2', @codLivelloPadre,@codLivello ,
                                '00',     
                                'Codici fatt.elettronica',
                                'BNQQMAPT',
                                      0
                                    ,          0
                                             ,
                                        'S'
                                      , 'Business',
                                        'N')
		    END
		    ELSE
                        BEGIN    
                        update[MENUPOP]  set[MnDescr]='Codici fatt.elettronica'
                        , MnCodstringa='S'
				 where[MnLiv1]=@codLivelloPadre and MnProgr='BNQQMAPT'
			END 
                                    ";
                SqlParameter parMnLiv16 = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                parMnLiv16.Value = idLivelloPadre;
                cmd6.Parameters.Add(parMnLiv16);
                // The last entry is added, completing the six commands submitted below.
                lstCmd.AddCommand(cmd6);

                // Everything is submitted together, so the menu changes are applied or rejected as
                // one transaction, depending on how TnetSql handles errors.
                TnetSql.ExecuteTransaction(lstCmd, false, idDb);
                return true;
            }
            catch (Exception ex) { err = ex.ToString(); return false; }

        }


        public static bool ExcuteByXML(List<queryXml> queries, bool bSimulazione, string idDb, ref string error)
        {
            try
            {
                // Each query text becomes a command without parameters. All of them run in one
                // transaction on idDb, with bSimulazione passed through, and only the exception
                // message is returned in error.
                TnetSqlCommandCollection lstCmd = new TnetSqlCommandCollection();
                foreach (var item in queries)
                {
                    SqlCommand cmd = new SqlCommand();
                    cmd.CommandText = item.query;
                    lstCmd.AddCommand(cmd);
                }
                TnetSql.ExecuteTransaction(lstCmd, bSimulazione, idDb);
                return true;
            }
            catch (Exception ex) { error = ex.Message; return false; }
        }

        public static bool ExcuteByXML(List<queryXml> queries, TnetSqlCommandCollection lstCmd, bool bSimulazione, List<parametriDb> parametriBusiness)
        {
            // Unlike the other overload, this one binds parameters for every query and appends the
            // caller's command collection after them. It has no catch, so exceptions reach the
            // caller and true is the only value returned.
            TnetSqlCommandCollection lstCmdSql = new TnetSqlCommandCollection();
            foreach (var item in queries)
            {
                SqlCommand cmd = new SqlCommand();
                cmd.CommandText = item.query;
                AddParameters(cmd, item.parametri, parametriBusiness);
                lstCmdSql.AddCommand(cmd);
            }
            if (lstCmd != null)
            {
                lstCmdSql.AddCommandColl(lstCmd);
            }
            // Uses the ExecuteTransaction overload without a database id.
            TnetSql.ExecuteTransaction(lstCmdSql, bSimulazione);
            return true;
        }

        private static Predicate<parametriDb> ByNome(string nome)
        {
            // Matches names case-insensitively after trimming both sides, so " codice " matches
            // "Codice"; a null Nome throws.
            return (pDb) => { return pDb.Nome.ToLower().Trim() == nome.ToLower().Trim(); };
        }

        private static void AddParameters(SqlCommand sqlcmd, List<string> parametriXml, List<parametriDb> parametriBusiness)
        {
            // Placeholder text such as "{Value=Codice}" loses its braces, "=" and every "Value",
            // giving the parameter "@Codice". Because "Value" is removed anywhere,
            // "{Value=ValueData}" becomes "@Data".
            if (parametriXml == null) return;
            for (int i = 0; i < parametriXml.Count; i++)
            {
                string nomePar = parametriXml[i].Replace("{", "");
                nomePar = nomePar.Replace("}", "");
                nomePar = nomePar.Replace("=", "");
                nomePar = nomePar.Replace("Value", "").Trim();
                // Every parameter is sent as VarChar. It stays DBNull when no business parameter
                // has that name, and the first match found is used.
                SqlParameter par = new SqlParameter("@" + nomePar, System.DBNull.Value);
                par.SqlDbType = SqlDbType.VarChar;
                parametriDb parB = parametriBusiness.Find(ByNome(nomePar));
                if (parB != null)
                {
                    par.Value = parB.Valore;

                }
                sqlcmd.Parameters.Add(par);
            }
        }


        public static bool IsRecordAssociatoALotto(int idCategoria, int idDocumento, out int CodLotto, out string CodDescrittivo)
        {
            // Checks lot membership whatever the lot's state; the first row supplies the lot code
            // and descriptive code. Any exception is reported as false, the same as not in a lot.
            CodLotto = 0;
            CodDescrittivo = string.Empty;
            try
            {
                DataTable dtbRet = TnetSql.ExecuteReader("SELECT T.Codice, T.CodDescrittivo FROM AS_Lotti_Testata T JOIN AS_Lotti_Corpo C ON T.Codice=C.CodLotto" +
                                                        " WHERE C.CodCategoria=" + idCategoria + " AND C.CodCampo=" + idDocumento);
                if (dtbRet.Rows.Count > 0)
                {
                    CodLotto = Convert.ToInt32(dtbRet.Rows[0].Field<int>("Codice"));
                    CodDescrittivo = dtbRet.Rows[0].Field<string>("CodDescrittivo").ToString();
                    return true;
                }
                else return false;
            }
            catch
            {
                return false;
            }
        }


        public static bool IsRecordAssociatoALotto(string codDitta, int idCategoria, int idDocumento, out int CodLotto)
        {
            // Same check, restricted to lots of the given company; only the lot code is returned.
            CodLotto = 0;
            try
            {
                SqlCommand cmd = new SqlCommand("SELECT T.Codice, T.CodDescrittivo FROM AS_Lotti_Testata T JOIN AS_Lotti_Corpo C ON T.Codice=C.CodLotto" +
                                                         " WHERE C.CodCategoria=" + idCategoria + " AND C.CodCampo=" + idDocumento
                                                         + "And  T.CodiceDitta  =@codDitta");
                cmd.Parameters.AddWithValue("@codDitta", codDitta ?? "");
                DataTable dtbRet = TnetSql.ExecuteReader(cmd);
                if (dtbRet.Rows.Count > 0)
                {
                    CodLotto = Convert.ToInt32(dtbRet.Rows[0].Field<int>("Codice"));

                    return true;
                }
                else return false;
            }
            catch
            {
                return false;
            }
        }
        public static enumStatoLotto GetStatoLotto(int CodLotto, out string errore)
        {
            // Defaults to NonEsistente. A missing row leaves the state text empty, which falls to
            // the default case and sets the "not found" message, as does any letter other than A,
            // C or F. An exception keeps NonEsistente and stores its text.
            enumStatoLotto stato = enumStatoLotto.NonEsistente;

            try
            {
                errore = string.Empty;
                string strStato = string.Empty;

                DataTable dtbRet = TnetSql.ExecuteReader("SELECT Stato FROM AS_Lotti_Testata WHERE Codice=" + CodLotto);

                if (dtbRet.Rows.Count > 0)
                {
                    strStato = dtbRet.Rows[0].Field<string>("Stato").ToString();
                }

                //Stati documenti
                //A = Aperto
                //C = Chiuso
                //F = inviato a FTP
                switch (strStato)
                {
                    case "A":
                        stato = enumStatoLotto.Aperto; break;
                    case "C":
                        stato = enumStatoLotto.Chiuso; break;
                    case "F":
                        stato = enumStatoLotto.InviatoAFtp; break;
                    default:
                        errore = "Lotto non trovato.";
                        break;
                }
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }

            return stato;
        }


        /// <summary>
        /// Controlla se il presente lotto è stato riaperto a causa del rifiuto di Poste
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <returns></returns>
        public static bool IsLottoRiapertoDaRespintaPostel(int CodLotto)
        {
            // COUNT(*) always returns one row, so reading row 0 is safe. True means the lot is
            // open ('A') and flagged 'S' as rejected; database errors are not caught here.
            DataTable dtbRet = TnetSql.ExecuteReader("SELECT COUNT(*) FROM AS_Lotti_Testata WHERE Codice=" + CodLotto + " AND Stato='A' AND RespintoDaPostel='S'");
            if (Convert.ToInt32(dtbRet.Rows[0][0]) > 0 && Convert.ToInt32(dtbRet.Rows[0].Field<int>(0)) > 0) return true;
            else return false;
        }

        /// <summary>
        /// Controlla se il presente documento è stato riaperto a causa del rifiuto di Poste
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <param name="idCategoria"></param>
        /// <param name="idDocumento"></param>
        /// <returns></returns>
        public static bool IsRecordLottoRiapertoDaRespintaPostel(int CodLotto, int idCategoria, int idDocumento)
        {
            // The same count check at record level: the given category and document inside the
            // given lot, flagged 'S'. No catch here either.
            DataTable dtbRet = TnetSql.ExecuteReader("SELECT COUNT(*) FROM AS_Lotti_Corpo WHERE CodLotto=" + CodLotto + " AND CodCategoria=" + idCategoria + " AND CodCampo=" + idDocumento + " AND RespintoDaPostel='S'");
            if (Convert.ToInt32(dtbRet.Rows[0][0]) > 0 && Convert.ToInt32(dtbRet.Rows[0].Field<int>(0)) > 0) return true;
            else return false;
        }

        /// <summary>
        /// Genera il comando per togliere il record dal lotto
        /// </summary>
        /// <param name="idCategoria"></param>
        /// <param name="idDocumento"></param>
        /// <param name="codLottoAssociato"></param>
        /// <param name="isUtenteAmministratore"></param>
        /// <param name="login"></param>
        /// <param name="codiceDitta"></param>
        /// <param name="cmd"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        public static bool TogliRecordDaLotto(int idCategoria, int idDocumento, int codLottoAssociato, bool isUtenteAmministratore, string login, string codiceDitta, out SqlCommand cmd, out string errore)
        {
            try
            {
                // Only builds the DELETE and hands it back without running it. It matches category
                // and document alone, so it removes the record from every AS_Lotti_Corpo row that
                // holds it.
                errore = string.Empty;

                //Togliere il record dal lotto
                SqlCommand cmdDeleteRecordCorpo = new SqlCommand("DELETE FROM AS_Lotti_Corpo WHERE CodCategoria=" + idCategoria + " AND CodCampo=" + idDocumento);
                cmd = cmdDeleteRecordCorpo;
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                cmd = null;
                return false;
            }
        }

        /// <summary>
        /// Controlla se il documento è associato a Sindici o Pacchetti
        /// </summary>
        /// <param name="ditta"></param>
        /// <param name="idCategoria"></param>
        /// <param name="idDocumento"></param>
        /// <returns>true = associato, false = non associato</returns>
        public static bool IsRecordAssociatoASindiciPacchetti(string ditta, int idCategoria, int idDocumento)
        {
            try
            {
                // Any package index row for the category, document and company counts as
                // associated. An exception gives false, the same answer as not associated.
                SqlCommand cmd = new SqlCommand("SELECT T1.[Id_Indice] " +
                     "FROM [dbo].[AS_IndiciPacchetti] T1 WHERE T1.[CodiceCategoria] = " + idCategoria +
                     " AND T1.[IdCampo] = " + idDocumento + " AND T1.[CodiceDitta] = @ditta");
                cmd.Parameters.AddWithValue("@ditta", ditta ?? "");
                DataTable dtbRet = TnetSql.ExecuteReader(cmd);
                if (dtbRet.Rows.Count > 0) return true;
                else return false;
            }
            catch
            {
                return false;
            }
        }

        public static string GetNomeFileFEAttiveProvider(string CodiceDitta, int idConsolle)
        {
            // Calls the named database routine as a stored procedure and reads its return value
            // through a ReturnValue parameter. A DBNull result, like the fall-through below, gives
            // an empty string.
            using (SqlCommand cmd = new SqlCommand("VELTADEX_FN_GetNomeFileFEAttiveProvider"))
            {
                cmd.CommandType = CommandType.StoredProcedure;
                var pCoddit = new SqlParameter("@CodiceDitta", SqlDbType.NVarChar);
                pCoddit.Value = CodiceDitta;
                pCoddit.Direction = ParameterDirection.Input;
                cmd.Parameters.Add(pCoddit);

                var pIdconsole = new SqlParameter("@idConsolle", SqlDbType.Int);
                pIdconsole.Value = idConsolle;
                pIdconsole.Direction = ParameterDirection.Input;
                cmd.Parameters.Add(pIdconsole);

                var outvar = new SqlParameter("@ResultVar", SqlDbType.NVarChar);

                outvar.Direction = ParameterDirection.ReturnValue;

                cmd.Parameters.Add(outvar);

                TnetSql.ExecuteNonQuery(cmd);

                if (outvar.Value != DBNull.Value)
                {
                    return outvar.Value.ToString();
                }
            }
            return "";
        }

        /// <summary>
        /// Controlla se il documento è associato ad un pacchetto di ricevute
        /// </summary>
        /// <param name="ditta"></param>
        /// <param name="idCategoria"></param>
        /// <param name="idDocumento"></param>
        /// <returns>true = associato, false = non associato</returns>
        public static bool IsRecordAssociatoASricevutePacchetti(string ditta, int idCategoria, int idDocumento)
        {
            try
            {
                // Same check as for index packages, here against receipt packages; errors are
                // reported as false, indistinguishable from not associated.
                SqlCommand cmd = new SqlCommand("SELECT T1.[Id_Ricevuta] " +
                     "FROM [dbo].[AS_RicevutePacchetti] T1 WHERE T1.[CodiceCategoria] = " + idCategoria +
                     " AND T1.[IdCampo] = " + idDocumento + " AND T1.[CodiceDitta] = @ditta");
                cmd.Parameters.AddWithValue("@ditta", ditta ?? "");
                DataTable dtbRet = TnetSql.ExecuteReader(cmd);
                if (dtbRet.Rows.Count > 0) return true;
                else return false;
            }
            catch
            {
                return false;
            }
        }
    }
}
