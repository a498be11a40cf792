/*
 * Reads and writes the rows of BUS_SalvataggioDoc and BUS_FascicoliAutomatici, and looks up
 * category mappings in BUS_LinkOggettiCategorie and BUS_Link_CampiOggetto_CampiCategoria, all
 * through the TnetSql helpers. An instance holds a category key, archiving flags, business
 * company, object code, serie and registro, and its instance methods bind those values as SQL
 * parameters, so callers set the properties before calling lookups, saves or deletes. Column lists
 * and parameter types are read at run time from INFORMATION_SCHEMA, so inserts, updates and
 * filters follow the live table schema instead of a fixed field set. Search methods join a
 * caller-supplied where text to parameters from CreateSqlCommandParameter, then narrow the results
 * per category by user permission or by a visibility query.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Data;
using System.Data.SqlClient;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.Model.DB;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Mixes a data holder for one document's business-link record with static and instance
    /// data-access methods. The constructor sets Registro and Serie to "*" and Provenienza to
    /// CONFIMPORTjSON, so a fresh instance starts its mapping lookups from the wildcard row unless
    /// the caller overwrites those values.
    /// </summary>
    public class DB_InfoBus
    {
        public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }
        public int? Id { get { return _Id; } set { _Id = value; } }
        public int? CodiceCategoria { get { return _CodiceCategoria; } set { _CodiceCategoria = value; } }
        public int? ChiaveRecordCategoria { get { return _ChiaveRecordCategoria; } set { _ChiaveRecordCategoria = value; } }
        /// <summary>
        /// Flag compared against "S" by GetInfoGenerali and bound as a parameter by GetInsert.
        /// Verifica rejects values longer than one character before Salva writes anything.
        /// </summary>
        public string DaArchiviazioneAutomatica { get { return _DaArchiviazioneAutomatica; } set { _DaArchiviazioneAutomatica = value; } }
        /// <summary>
        /// Read from the codditt column by both row loaders. Verifica throws when this holds more
        /// than 12 characters.
        /// </summary>
        public string codditt { get { return _codditt; } set { _codditt = value; } }
        public string DaAssociazioneDifferita { get { return _DaAssociazioneDifferita; } set { _DaAssociazioneDifferita = value; } }
        public string DaArchiviazioneConBarcode { get { return _DaArchiviazioneConBarcode; } set { _DaArchiviazioneConBarcode = value; } }
        public string AziendaBusiness { get { return _AziendaBusiness; } set { _AziendaBusiness = value; } }
        public string CodiceOggetto { get { return _codiceOggetto; } set { _codiceOggetto = value; } }
        public string TipoOggetto { get { return _tipoOggetto; } set { _tipoOggetto = value; } }
        public string Registro { get { return _registro; } set { _registro = value; } }
        public string Tipo { get { return _tipo; } set { _tipo = value; } }
        public string Serie { get { return _serie; } set { _serie = value; } }
        /// <summary>
        /// Defaults to -1 through its backing field. GetInsertFascicolo and GetUpdateFascicolo bind
        /// the field, not their own CodFascicolo argument, so this property has to be set before
        /// SalvaFascicolo or AddKeyBusToFascicolo run.
        /// </summary>
        public int CodFascicolo { get { return _codFascicolo; } set { _codFascicolo = value; } }
        public bool AggiornamentoListaCampiDaMappatua { get { return _aggiornamentoListaCampiDaMappatua; } set { _aggiornamentoListaCampiDaMappatua = value; } }
        /// <summary>
        /// Set by GetInfoGenerali from the three archiving flags, and fixed to CONFIMPORTjSON by
        /// GetInfoGeneraliDaFascicolo.
        /// </summary>
        public Lanveren.BusinessObject.Utilities.Utility.enumTipoProvenienza Provenienza { get { return _provenienza; } set { _provenienza = value; } }
        /// <summary>
        /// One entry per saved row. Each entry carries a principal flag and a column-name to value
        /// map. Salva writes every entry, while the fascicolo save methods act only on the entries
        /// marked principal.
        /// </summary>
        public List<Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio> ListaInfoSalvataggio { get { return _listaInfoSalvataggio; } set { _listaInfoSalvataggio = value; } }
        /// <summary>
        /// Verifica se esiste una associazione di una ditta a un fascicolo, qualora esistesse la fascicolazione non sarebbe automatica
        /// </summary>
        public bool CheckFascicoloAutomaticoAssociato(string strWhere, Dictionary<string, string> ListaValoriPrincipali, bool bDeletePrimaNota, out List<int> codFascicolo)
        {
            // The out list is assigned before the try block, so callers get a list even when the
            // catch returns false. Rows added before an exception stay in the list.
            codFascicolo = new List<int>();
            try
            {
                // strWhere is appended as raw SQL. Any values it refers to must appear as @name
                // placeholders whose names are keys of ListaValoriPrincipali, because only those
                // keys become parameters.
                string sqlCommand = "SELECT CodFascicolo FROM BUS_FascicoliAutomatici ";
                if (strWhere != String.Empty)
                    sqlCommand += " WHERE " + strWhere;
                //Verifica Prima Nota non ci siano campi appartenenti a prima nota (pn_numreg è l'unico campo principale e cmq come numero non ha senso che esisti già)
                //se uno dei campi prima_nota non è null allora l'associazione viene ignorata
                if (bDeletePrimaNota)
                {
                    // The tm_anno filter opens the WHERE itself when strWhere was empty and
                    // otherwise joins with AND. This way the text stays valid in both cases.
                    if (strWhere != String.Empty)
                        sqlCommand += " and (tm_anno is null)";
                    else
                        sqlCommand += " where (tm_anno is null)";
                }
                // CreateSqlCommandParameter returns a new command that already holds the typed
                // parameters, so the SQL text is attached afterwards.
                SqlCommand cmd = CreateSqlCommandParameter(ListaValoriPrincipali);
                cmd.CommandText = sqlCommand;
                DataTable dt = TnetSql.ExecuteReader(cmd);
                if (dt != null)
                {
                    // Each CodFascicolo is converted through its string form. The method returns
                    // true even when no row matches, so callers must test the list count to know
                    // whether an association exists.
                    for (int i = 0; i < dt.Rows.Count; i++)
                        codFascicolo.Add(Convert.ToInt32(dt.Rows[i]["CodFascicolo"].ToString()));
                }
                return true;
            }
            catch (Exception ex)
            {
                // Any failure, including a SQL error in strWhere or a key missing from
                // BUS_SalvataggioDoc in CreateSqlCommandParameter, is reported only as false.
                return false;
            }
        }
        /// <summary>
        /// Sets mo_vers to newVersion on every BUS_FascicoliAutomatici row that matches strWhere.
        /// With an empty strWhere no statement runs and the method still returns true. It returns
        /// false only when an exception is raised.
        /// </summary>
        public bool AggiornamentoVersioneFascicolazioneAutomatica(string strWhere, Dictionary<string, string> ListaValoriPrincipali, int newVersion)
        {
            try
            {
                if (strWhere != String.Empty)
                {
                    // newVersion is an int, so writing it straight into the text cannot break the
                    // quoting. The filter values still travel as parameters built from the
                    // dictionary.
                    string sqlCommand = "update   BUS_FascicoliAutomatici  set mo_vers=" + newVersion.ToString() + " ";
                    sqlCommand += " WHERE " + strWhere;
                    SqlCommand cmd = CreateSqlCommandParameter(ListaValoriPrincipali);
                    cmd.CommandText = sqlCommand;
                    // The update runs through ExecuteReader and the returned table is not used.
                    // The affected row count is not checked.
                    DataTable dt = TnetSql.ExecuteReader(cmd);
                }
                return true;
            }
            catch (Exception ex)
            {
                return false;
            }
        }
        /// <summary>
        /// Builds the general data for a fascicolo row. The three archiving flags are fixed to "N"
        /// and Provenienza to CONFIMPORTjSON. Id and the category key are not read, so they stay
        /// null. A NULL td_serie leaves Serie at the constructor's "*".
        /// </summary>
        private static DB_InfoBus GetInfoGeneraliDaFascicolo(DataRow rd)
        {
            DB_InfoBus item = new DB_InfoBus();
            item.AggiornamentoListaCampiDaMappatua = false;
            item.DaArchiviazioneAutomatica = "N"; //fisso perchè da fascicolo va in collegamento automatico
            item.DaAssociazioneDifferita = "N";
            if (rd["AziendaBusiness"] != DBNull.Value)
                item.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]);
            if (rd["codditt"] != DBNull.Value)
                item.codditt = Convert.ToString(rd["codditt"]);
            if (rd["td_serie"] != DBNull.Value)
                item.Serie = Convert.ToString(rd["td_serie"]);
            item.DaArchiviazioneConBarcode = "N"; //fisso perchè da fascicolo va in collegamento automatico
            item.Provenienza = enumTipoProvenienza.CONFIMPORTjSON;
            return item;
        }
        /// <summary>
        /// Copies the key and flag columns of one BUS_SalvataggioDoc row into a new instance. A
        /// NULL column leaves the constructor default in place, so a NULL td_serie keeps Serie as
        /// "*" and NULL flags stay null.
        /// </summary>
        private static DB_InfoBus GetInfoGenerali(DataRow rd)
        {
            DB_InfoBus item = new DB_InfoBus();
            item.AggiornamentoListaCampiDaMappatua = false;
            if (rd["Id"] != DBNull.Value)
                item.Id = Convert.ToInt32(rd["Id"]);
            if (rd["CodiceCategoria"] != DBNull.Value)
                item.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
            if (rd["ChiaveRecordCategoria"] != DBNull.Value)
                item.ChiaveRecordCategoria = Convert.ToInt32(rd["ChiaveRecordCategoria"]);
            if (rd["DaArchiviazioneAutomatica"] != DBNull.Value)
            {
                item.DaArchiviazioneAutomatica = Convert.ToString(rd["DaArchiviazioneAutomatica"]);
            }
            if (rd["codditt"] != DBNull.Value)
            {
                item.codditt = Convert.ToString(rd["codditt"]);
            }
            if (rd["td_serie"] != DBNull.Value)
            {
                item.Serie = Convert.ToString(rd["td_serie"]);
            }
            if (rd["DaAssociazioneDifferita"] != DBNull.Value)
            {
                item.DaAssociazioneDifferita = Convert.ToString(rd["DaAssociazioneDifferita"]);
            }
            if (rd["AziendaBusiness"] != DBNull.Value)
            {
                item.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]);
            }
            if (rd["DaArchiviazioneConBarcode"] != DBNull.Value)
            {
                item.DaArchiviazioneConBarcode = Convert.ToString(rd["DaArchiviazioneConBarcode"]);
            }
            // The first flag set to "S" wins, in this order: automatic, then barcode, then
            // deferred. For example, automatic "N", barcode "S" and deferred "S" give
            // CONFIMPORTnumRB. When none is "S", Provenienza keeps CONFIMPORTjSON from the
            // constructor.
            if (item.DaArchiviazioneAutomatica == "S")
                item.Provenienza = enumTipoProvenienza.CONFIMPORT;
            else if(item.DaArchiviazioneConBarcode=="S")
                item.Provenienza = enumTipoProvenienza.CONFIMPORTnumRB;
            else    if (item.DaAssociazioneDifferita == "S")
                item.Provenienza = enumTipoProvenienza.MANUALE;
            return item;
        }
        /// <summary>
        /// Each call queries INFORMATION_SCHEMA again and returns a new list. This matters because
        /// GetInsert and the other command builders remove entries from the list they receive.
        /// </summary>
        public static List<Campo> GetElencoCampiBUS_SalvataggioDoc() { return GetElencoCampiBUS("BUS_SalvataggioDoc"); }
        public static List<Campo> GetElencoCampiBUS_FascicoliAutomatici() { return GetElencoCampiBUS("BUS_FascicoliAutomatici"); }
        
        /// <summary>
        /// Links a pn_numreg/pn_datreg pair to a category record. It first looks for an existing
        /// row of this company, ditta and category key that has pn_numreg above 0 and a NULL in
        /// every other business column. If no such row exists, or no old pair was passed, it
        /// inserts a new row. Otherwise it moves the row found under the old pair to the new pair.
        /// It returns true on both paths and leaves msgErrore unchanged.
        /// </summary>
        public static bool Chek_AssociaRegistrazionePrimaNotaManualmente(string aziendaBus, string codditt, int CodiceCategoria, int ChiaveRecordCategoria, DateTime pn_datreg, int pn_numreg, DateTime? pn_datregOld, int? pn_numregOld, ref string msgErrore)
        {
            // The query is run as dynamic SQL, so the string values sit inside a literal that is
            // itself inside @sql. That is why they are escaped twice. For example, O'X becomes
            // O''X and then O''''X. The outer literal turns this back into O''X inside @sql, which
            // exec reads as O'X.
            string sqlcommand = " declare @sql varchar(max) "; ;
            sqlcommand = sqlcommand + " set @sql = 'SELECT *  FROM  BUS_SalvataggioDoc  " +
            "where codditt = ''" + EscapeApici(EscapeApici(codditt)) + "'' and        AziendaBusiness = ''" + EscapeApici(EscapeApici(aziendaBus)) + "'' and " +
            "    ChiaveRecordCategoria = " + ChiaveRecordCategoria.ToString() + "   and CodiceCategoria=" + CodiceCategoria.ToString() + "    " +
            "  and  [pn_numreg]>0  and (1=1 ";       
                // The leading quote closes the @sql literal. The SELECT then appends " and
                // <column> is null " for every BUS_SalvataggioDoc column outside the excluded
                // list, and the final ') ' closes the "(1=1" group before exec runs it. The match
                // therefore follows whatever columns the table has at that moment.
                sqlcommand = sqlcommand + "'    select @sql = @sql + ' and ' + column_name + ' is null ' from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME = 'BUS_SalvataggioDoc' and column_name not in ('CodiceCategoria'" +
                    "    , 'ChiaveRecordCategoria'" +
                    "    , 'DaArchiviazioneAutomatica'" +
                    "    , 'codditt'" +
                    "    , 'pn_datreg'" +
                    "   , 'pn_numreg'" +
                    "   , 'DaAssociazioneDifferita'" +
                    "   , 'AziendaBusiness'" +
                    "   , 'DaArchiviazioneConBarcode'" +
                    "   , 'PRINCIPALE', 'Id')" +
                    "    select @sql = @sql + ') '" +
                    "    exec(@sql)";

            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = sqlcommand;
            DataTable dt = TnetSql.ExecuteReader(cmd);
            // A NULL result, an empty result, or a missing old number or date all lead to the
            // insert. The update is reached only when a matching row exists and both old values
            // were supplied.
            if (dt == null || dt.Rows.Count == 0 || !pn_datregOld.HasValue|| !pn_numregOld.HasValue)
            {
                sqlcommand = " declare @id as int ";
                // The new id is MAX(id)+1 within the same batch. On an empty table ISNULL turns
                // the missing maximum into 0, so the first id is 1.
                sqlcommand = sqlcommand + "      select @id = ISNULL(MAX(id), 0) + 1 ";
                sqlcommand = sqlcommand + " FROM[BUS_SalvataggioDoc]";
                sqlcommand = sqlcommand + " INSERT INTO[dbo].[BUS_SalvataggioDoc]";
                sqlcommand = sqlcommand + "          ([id]";
                sqlcommand = sqlcommand + "          ,[CodiceCategoria]";
                sqlcommand = sqlcommand + "          ,[ChiaveRecordCategoria]";
                sqlcommand = sqlcommand + "          ,[DaArchiviazioneAutomatica]";
                sqlcommand = sqlcommand + "          ,[codditt]";
                sqlcommand = sqlcommand + "          ,[pn_datreg]";
                sqlcommand = sqlcommand + "          ,[pn_numreg]";
                sqlcommand = sqlcommand + "          ,[DaAssociazioneDifferita]";
                sqlcommand = sqlcommand + "          ,[AziendaBusiness]";
                sqlcommand = sqlcommand + "          ,[DaArchiviazioneConBarcode] ";
                sqlcommand = sqlcommand + "    ,[PRINCIPALE])";
                sqlcommand = sqlcommand + "  VALUES";
                sqlcommand = sqlcommand + "  (@id";
                sqlcommand = sqlcommand + "           ,@CodiceCategoria";
                sqlcommand = sqlcommand + "          , @ChiaveRecordCategoria";
                // The 'N' literals fill DaArchiviazioneAutomatica, DaAssociazioneDifferita,
                // DaArchiviazioneConBarcode and PRINCIPALE, in the order of the column list above.
                sqlcommand = sqlcommand + "          ,'N'";
                sqlcommand = sqlcommand + "           ,@codditt";
                sqlcommand = sqlcommand + "          , @pn_datreg";
                sqlcommand = sqlcommand + "          , @pn_numreg";
                sqlcommand = sqlcommand + "          ,'N'";
                sqlcommand = sqlcommand + "          ,@AziendaBusiness";
                sqlcommand = sqlcommand + "          ,'N'";
                sqlcommand = sqlcommand + "    ,'N')";
                // The parameters go onto the same command object that ran the search. The search
                // text had no parameters, so there are no name clashes.
                SqlParameter prmpn_datreg = new SqlParameter("@pn_datreg", pn_datreg);
                prmpn_datreg.SqlDbType = SqlDbType.DateTime;
                cmd.Parameters.Add(prmpn_datreg);
                SqlParameter prmpn_numreg = new SqlParameter("@pn_numreg", pn_numreg);
                prmpn_numreg.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(prmpn_numreg);
                SqlParameter prmAziendaBusiness = new SqlParameter("@AziendaBusiness", aziendaBus);
                prmAziendaBusiness.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(prmAziendaBusiness);
                SqlParameter prmcodditt = new SqlParameter("@codditt", codditt);
                prmcodditt.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(prmcodditt);
                SqlParameter prmCodiceCategoria = new SqlParameter("@CodiceCategoria", CodiceCategoria);
                prmCodiceCategoria.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(prmCodiceCategoria);
                SqlParameter prmChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria", ChiaveRecordCategoria);
                prmChiaveRecordCategoria.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(prmChiaveRecordCategoria);
                cmd.CommandText = sqlcommand;
                TnetSql.ExecuteNonQuery(cmd);
            }
            else
            {
                sqlcommand = " declare @sql varchar(max) ";                
                // Dates are written as yyyy-MM-dd text and cast back to DATETIME, so any time of
                // day in pn_datreg or pn_datregOld is dropped from both the new value and the
                // match.
                sqlcommand = sqlcommand + "set @sql = 'update   [BUS_SalvataggioDoc] set pn_numreg=" + pn_numreg.ToString() + ", pn_datreg=" +
                " CAST(''" + pn_datreg.ToString("yyyy-MM-dd") + "'' AS DATETIME)" +
                "  where pn_numreg=" + pn_numregOld.Value.ToString() + "and  pn_datreg= " +
            " CAST(''" + pn_datregOld.Value.ToString("yyyy-MM-dd") + "'' AS DATETIME) " +
            "     and codditt = ''" + EscapeApici(EscapeApici(codditt)) + "'' and AziendaBusiness = ''" + EscapeApici(EscapeApici(aziendaBus)) + "'' and " +
            "    ChiaveRecordCategoria = " + ChiaveRecordCategoria.ToString() + "   and CodiceCategoria=" + CodiceCategoria.ToString() + "    " +            
             " and (1=1 ";
                // The same column sweep as in the search restricts the update to rows whose other
                // business columns are all NULL, so rows that also carry document keys are left
                // alone.
                sqlcommand = sqlcommand + "'    select @sql = @sql + ' and ' + column_name + ' is null ' from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME = 'BUS_SalvataggioDoc' and column_name not in ('CodiceCategoria'" +
                    "    , 'ChiaveRecordCategoria'" +
                    "    , 'DaArchiviazioneAutomatica'" +
                    "    , 'codditt'" +
                    "    , 'pn_datreg'" +
                    "   , 'pn_numreg'" +
                    "   , 'DaAssociazioneDifferita'" +
                    "   , 'AziendaBusiness'" +
                    "   , 'DaArchiviazioneConBarcode'" +
                    "   , 'PRINCIPALE', 'Id')" +
                    "    select @sql = @sql + ') '" +
                    "    exec(@sql)";

                cmd.CommandText = sqlcommand;
                TnetSql.ExecuteNonQuery(sqlcommand);
            }
            return true;
        }
        /// <summary>
        /// Looks for a principal, automatically archived row whose company, ditta, or_id, issue
        /// date and endpoint id all match. It reports the result through IsFind and
        /// idRecordCategoria, which start as false and -1. It always returns true and does not set
        /// msgErrore.
        /// </summary>
        public static bool Chek_NSOInBus(string aziendaBus, string dittaBus,  string or_id, DateTime or_issue_date, string or_buyer_customer_party_endpoint_id, ref bool IsFind, ref int idRecordCategoria, ref string msgErrore)
        {
            IsFind = false;
            idRecordCategoria = -1;
            // All five filters are parameters. The string ones are sent as NVarChar and the date
            // as DateTime, so the date has to match exactly, including time of day.
            string sqlCommand = " SELECT ChiaveRecordCategoria  FROM  BUS_SalvataggioDoc  where codditt = @codditt and        AziendaBusiness = @AziendaBusiness and " +
                "  or_issue_date = @or_issue_date" +
                "         and or_id = @or_id and or_buyer_customer_party_endpoint_id=@or_buyer_customer_party_endpoint_id" +
                "  and PRINCIPALE = 'S'  and DaArchiviazioneAutomatica = 'S'";
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = sqlCommand;
            SqlParameter prmAziendaBusiness = new SqlParameter("@AziendaBusiness", aziendaBus);
            prmAziendaBusiness.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prmAziendaBusiness);
            SqlParameter prmcodditt = new SqlParameter("@codditt", dittaBus);
            prmcodditt.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prmcodditt);
            SqlParameter prmor_id = new SqlParameter("@or_id", or_id);
            prmor_id.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prmor_id);
            SqlParameter prmor_buyer_customer_party_endpoint_id = new SqlParameter("@or_buyer_customer_party_endpoint_id", (object)or_buyer_customer_party_endpoint_id);
            prmor_buyer_customer_party_endpoint_id.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prmor_buyer_customer_party_endpoint_id);
            SqlParameter prmor_issue_date = new SqlParameter("@or_issue_date", or_issue_date);
            prmor_issue_date.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(prmor_issue_date);
            cmd.CommandText = sqlCommand;  
            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null)
            {
                if (dt.Rows.Count > 0)
                {
                    IsFind = true;
                    // With several matches the first returned row is used. The query has no ORDER
                    // BY, so that row is whichever the server returns first. The cast requires
                    // ChiaveRecordCategoria to come back as a non-null int.
                    idRecordCategoria = (int)dt.Rows[0][0];
                }
            }
            return true;
        }
        /// <summary>
        /// Same lookup pattern as Chek_NSOInBus, keyed on ie_nome_fattura and ie_id_sdi. It sets
        /// IsFind and idRecordCategoria from the first matching principal automatic row and returns
        /// true.
        /// </summary>
        public static bool Chek_fatturaInBus(string aziendaBus, string dittaBus, string ie_nome_fattura, string ie_id_sdi, ref bool IsFind, ref int idRecordCategoria, ref string msgErrore)
        {
            IsFind = false;
            idRecordCategoria = -1;
            string sqlCommand = " SELECT ChiaveRecordCategoria  FROM  BUS_SalvataggioDoc  where codditt = @codditt and        AziendaBusiness = @AziendaBusiness and " +
                "  ie_nome_fattura = @ie_nome_fattura" +
                "         and ie_id_sdi = @ie_id_sdi" +
                "  and PRINCIPALE = 'S'  and DaArchiviazioneAutomatica = 'S'";
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = sqlCommand;
            SqlParameter prmAziendaBusiness = new SqlParameter("@AziendaBusiness", aziendaBus);
            prmAziendaBusiness.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prmAziendaBusiness);
            SqlParameter prmcodditt = new SqlParameter("@codditt", dittaBus);
            prmcodditt.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prmcodditt);
            SqlParameter prmie_nome_fattura = new SqlParameter("@ie_nome_fattura", ie_nome_fattura);
            prmie_nome_fattura.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prmie_nome_fattura);
            SqlParameter prmie_id_sdi = new SqlParameter("@ie_id_sdi", ie_id_sdi);
            prmie_id_sdi.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prmie_id_sdi);           
            cmd.CommandText = sqlCommand;
            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null)
            {
                if (dt.Rows.Count > 0)
                {
                    IsFind = true;
                    idRecordCategoria = (int)dt.Rows[0][0];
                }
            }
            return true;
        }
        /// <summary>
        /// Doubles every single quote so a value can go inside a T-SQL string literal. For example,
        /// l'a becomes l''a. A null input returns null.
        /// </summary>
        private static string EscapeApici(string valore)
        {
            return valore == null ? null : valore.Replace("'", "''");
        }
        /// <summary>
        /// Returns a Campo with name and data_type for each column of the named table in the
        /// default database. If the table does not exist, or the reader returns null, the result is
        /// an empty list and no error is raised.
        /// </summary>
        private static List<Campo> GetElencoCampiBUS(string NomeTabella)
        {
            DataTable dt = TnetSql.ExecuteReader(("SELECT column_name, data_type " +
                " FROM information_schema.COLUMNS " +
                " WHERE table_name = '" + EscapeApici(NomeTabella) + "' "));
            List<Campo> elencoCampi = new List<Campo>();
            if (dt != null)
            {
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    Campo item = new Campo();
                    item.Nome = dt.Rows[i]["column_name"].ToString();
                    item.Tipo = dt.Rows[i]["data_type"].ToString();
                    elencoCampi.Add(item);
                }
            }
            return elencoCampi;
        }
        /// <summary>
        /// Same column listing as the private overload, but the query goes to the database named by
        /// DBalternativo, which is passed through to TnetSql.ExecuteReader.
        /// </summary>
        public static List<Campo> GetElencoCampiBUS(string NomeTabella, string DBalternativo)
        {
            DataTable dt = TnetSql.ExecuteReader(("SELECT column_name, data_type " +
                " FROM information_schema.COLUMNS " +
                " WHERE table_name = '" + EscapeApici(NomeTabella) + "' "),
                DBalternativo);
            List<Campo> elencoCampi = new List<Campo>();
            if (dt != null)
            {
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    Campo item = new Campo();
                    item.Nome = dt.Rows[i]["column_name"].ToString();
                    item.Tipo = dt.Rows[i]["data_type"].ToString();
                    elencoCampi.Add(item);
                }
            }
            return elencoCampi;
        }
        /// <summary>
        /// Returns true when BUS_SalvataggioDoc has a column whose name matches campo after quote
        /// escaping. Otherwise, including a null result, it returns false.
        /// </summary>
        public static bool ChekCampo(string campo)
        {
            DataTable dt = TnetSql.ExecuteReader(("SELECT column_name " +
                " FROM information_schema.COLUMNS " +
                " WHERE table_name = 'BUS_SalvataggioDoc' " +
                " and column_name='" + EscapeApici(campo) + "'"));
            if (dt != null && dt.Rows.Count > 0)
            {
                return true;
            }
            else
            {
                return false;
            }
        }
        /// <summary>
        /// Adds to ElencoCampiNonPresenti every requested name that has no matching
        /// BUS_SalvataggioDoc column. Names are compared trimmed and lower-cased. The list is not
        /// cleared first, so entries a caller passes in also make the method return false.
        /// </summary>
        public static bool ChekCampi(List<string> campi, ref List<string> ElencoCampiNonPresenti)
        {
            ElencoCampiNonPresenti = ElencoCampiNonPresenti ?? new List<string>();
            // Builds the IN list. For example, pn_numreg and x'y become 'pn_numreg','x''y'.
            string[] dbnames = campi.Select(x => string.Format("'{0}'", EscapeApici(x))).ToArray();
            DataTable dt = TnetSql.ExecuteReader(("SELECT column_name " +
                " FROM information_schema.COLUMNS " +
                " WHERE table_name = 'BUS_SalvataggioDoc' " +
                " and column_name IN (" + String.Join(",", dbnames) + ")"));
            for (int i=0; i<campi.Count; i++)
            {
                // SingleOrDefault throws if two returned rows match the same name. Otherwise a
                // null result means the column is missing from the table.
                if (dt.AsEnumerable().SingleOrDefault(r => r.Field<string>("column_name").Trim().ToLower() == campi[i].Trim().ToLower()) == null)
                    ElencoCampiNonPresenti.Add(campi[i]);
            }
            if (ElencoCampiNonPresenti.Count > 0)
            {
                return false;
            }
            else
            {
                return true;
            }
        }
        /// <summary>
        /// Returns true when INFORMATION_SCHEMA.TABLES lists a table with this name in the default
        /// database.
        /// </summary>
        public static bool ChekTable(string tableName)
        {
            DataTable dt = TnetSql.ExecuteReader(("SELECT 1 " +
                " FROM INFORMATION_SCHEMA.TABLES " +
                " WHERE TABLE_NAME = '" + EscapeApici(tableName) + "'"));
            if (dt != null && dt.Rows.Count > 0)
            {
                return true;
            }
            else
            {
                return false;
            }
        }
        /// <summary>
        /// Returns the column's Data_Type in the database named by dbAlternativo, or "" when the
        /// column does not exist.
        /// </summary>
        public static string ChekCampo(string tableName, string ColumnName, string dbAlternativo)
        {

            DataTable dt = TnetSql.ExecuteReader(("SELECT Data_Type " +
                " FROM INFORMATION_SCHEMA.COLUMNS " +
                " WHERE TABLE_NAME = '" + EscapeApici(tableName) + "' " +
                " And column_name='" + EscapeApici(ColumnName) + "'"), dbAlternativo
                );
            if (dt.Rows.Count == 0)
            {
                return "";
            }
            else
            {
                return dt.Rows[0]["Data_Type"].ToString();
            }

        }

        /// <summary>
        /// Fills ColType and ColMaxLength from INFORMATION_SCHEMA in the dbAlternativo database and
        /// always returns true. A missing column leaves "" and 0. For non-character types
        /// CHARACTER_MAXIMUM_LENGTH is NULL, which maps to 0. For max-length types SQL Server
        /// reports -1, which is passed through unchanged.
        /// </summary>
        public static  bool GetInfoCampo(string tableName, string ColumnName, string dbAlternativo, out string ColType, out int ColMaxLength )
        {
            ColType = "";
            ColMaxLength = 0;
            DataTable dt = TnetSql.ExecuteReader(("SELECT Data_Type,CHARACTER_MAXIMUM_LENGTH " +
                " FROM INFORMATION_SCHEMA.COLUMNS " +
                " WHERE TABLE_NAME = '" + EscapeApici(tableName) + "' " +
                " And column_name='" + EscapeApici(ColumnName) + "'"), dbAlternativo
                ); 
            if (dt.Rows.Count > 0)
            {
                ColType = dt.Rows[0]["Data_Type"].ToString();
                if (dt.Rows[0]["CHARACTER_MAXIMUM_LENGTH"] != DBNull.Value)
                    ColMaxLength = Convert.ToInt32( dt.Rows[0]["CHARACTER_MAXIMUM_LENGTH"]);
                else
                    ColMaxLength = 0;
                
            }
        return true;
        }

        /// <summary>
        /// Returns the distinct BUS_SalvataggioDoc ids for one category and record. The join on
        /// TestataProspettiva keeps only categories that have a header row. When
        /// RicercaSulPrincipale is set, the rows are also limited to Principale equal to
        /// sTipoPrincipale.
        /// </summary>
        private static List<int> GetIdRicerca(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, int codCategoria, int idDoc, string sTipoPrincipale)
        {
            string sqlCommand = "SELECT distinct id " +
                " FROM  BUS_SalvataggioDoc S JOIN TestataProspettiva C ON S.CodiceCategoria=C.Codice" +
                " WHERE " +
                " S.CodiceCategoria=@CodiceCategoria and S.ChiaveRecordCategoria =@ChiaveRecordCategoria";
            if (strWhere != String.Empty)
                sqlCommand += " AND " + strWhere;
            if (RicercaSulPrincipale)
            {
                // The base text already opens a WHERE with the two key filters, so both branches
                // correctly append with AND.
                if (strWhere != String.Empty)
                    sqlCommand += " AND S.Principale='" + sTipoPrincipale + "'";
                else
                    sqlCommand += " AND S.Principale='" + sTipoPrincipale + "'";
            }

            SqlCommand cmd = CreateSqlCommandParameter(ListaValoriPrincipaleControllati);
            SqlParameter prmcAT = new SqlParameter("@CodiceCategoria", codCategoria);
            prmcAT.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmcAT);
            SqlParameter prmcARC = new SqlParameter("@ChiaveRecordCategoria", idDoc);
            prmcARC.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmcARC);
            cmd.CommandText = sqlCommand;
            DataTable dt = TnetSql.ExecuteReader(cmd);
            List<int> elencoId = new List<int>();
            if (dt != null)
            {
                for (int i = 0; i < dt.Rows.Count; i++)
                    elencoId.Add(Convert.ToInt32(dt.Rows[i]["id"].ToString()));
            }
            return elencoId;
        }
        /// <summary>
        /// Returns false only when more than one principal row exists for the category and record
        /// pair. Zero or one principal row, or a null result, gives true.
        /// </summary>
        public static bool bPrincipaleUnico(object par_codCategoria, object par_ChiaveRecordCategoria)
        {
            bool result = true;
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = "select * from [BUS_SalvataggioDoc] where [PRINCIPALE]='S' and [CodiceCategoria]=@CodiceCategoria and [ChiaveRecordCategoria]=@ChiaveRecordCategoria";
            SqlParameter prmcAT = new SqlParameter("@CodiceCategoria", par_codCategoria);
            prmcAT.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmcAT);
            SqlParameter prmcARC = new SqlParameter("@ChiaveRecordCategoria", par_ChiaveRecordCategoria);
            prmcARC.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmcARC);

            DataTable dt = TnetSql.ExecuteReader(cmd);
            if ((dt != null) && (dt.Rows != null))
            {
                //RecordCategoria, chiave = combinazione di codice categoria e chiave categoria
                //va tutto in errore se trova più di un principale
                if (dt.Rows.Count>1)
                    result = false;
            }

            return result;
        }
        /// <summary>
        /// Runs the visibility-filtered search and groups the returned rows by CodiceCategoria. For
        /// example, rows (3,10), (3,11) and (5,7) give {3: [10, 11], 5: [7]}. When no category
        /// survives the filter the query text is empty, nothing runs, and an empty dictionary is
        /// returned.
        /// </summary>
        public Dictionary<int, List<int>> GetListaDocumentiRicerca(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, string TipoPrincipale, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, int? codCategoria, string CodiceDitta, string Utente, bool IsAmministratore, bool ByPassaControlliPermessi)
        {
            string sqlCommand = "";
            SqlCommand cmd;
            sqlCommand = GetQueryRicercaDocumentiVisibilita(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, TipoPrincipale, archiviazioneAutomatica, ArchiviazioneBarcode, codCategoria, CodiceDitta, Utente, IsAmministratore, ByPassaControlliPermessi, out cmd);
            
            DataTable dt = null;
            if (!string.IsNullOrEmpty(sqlCommand))
            {
                // The command comes from the first category scan. Its parameters serve the union
                // text too, because every branch is built from the same filters and uses the same
                // parameter names.
                cmd.CommandText = sqlCommand;
                dt = TnetSql.ExecuteReader(cmd);
            }
            Dictionary<int, List<int>> elenco = new Dictionary<int, List<int>>();
            if (dt != null && dt.Rows.Count > 0)
            {
                foreach (var catId in dt.AsEnumerable().GroupBy(x => x.Field<int>("CodiceCategoria")).Select(grp => new { CodiceCategoria = grp.Key, DocId = grp }))
                {
                    List<int> recCatId = new List<int>();
                    foreach (DataRow r in catId.DocId)
                        recCatId.Add(r.Field<int>("ChiaveRecordCategoria"));
                    elenco.Add(catId.CodiceCategoria, recCatId);
                }
            }
            return elenco;
        }
        /// <summary>
        /// Works in two passes. The first query (bAllDoc false) lists the distinct categories that
        /// have matching rows. Then, for each such category, a full query (bAllDoc true) is
        /// narrowed to that category and added to a UNION. A category the user may see in full is
        /// added directly. Otherwise it is joined to the user's visibility query, and it is dropped
        /// when no visibility clause exists. The method returns "" when nothing qualifies.
        /// </summary>
        private static string GetQueryRicercaDocumentiVisibilita(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, string TipoPrincipale, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, int? codCategoria, string CodiceDitta, string Utente, bool IsAmministratore, bool ByPassaControlliPermessi,
            out SqlCommand cmd)
        {
            cmd = new SqlCommand();
            string sqlCommand = GetQueryRicercaDocumenti(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, TipoPrincipale, archiviazioneAutomatica, ArchiviazioneBarcode, codCategoria, out cmd, false); ;
            cmd.CommandText = sqlCommand;
            DataTable dt = TnetSql.ExecuteReader(cmd);
            sqlCommand = "";
            if (dt != null && dt.Rows.Count > 0)
            {
                string querycommand = "";
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    int codiceCategoria = 0;
                    int.TryParse(dt.Rows[i]["CodiceCategoria"].ToString(), out codiceCategoria);
                    // The single | evaluates GetPermessoCategoria even when
                    // ByPassaControlliPermessi is true, so the permission lookups always run. The
                    // bypass only forces the result to true.
                    bool bPermessoCategoria = GetPermessoCategoria(CodiceDitta, codiceCategoria, Utente, IsAmministratore) | ByPassaControlliPermessi;
                    querycommand = "";
                    SqlCommand cmdIn = new SqlCommand(); //inutile ma va creato (è passato come output nella chiamata e perciò andrà passo per valire estrazione query riferita alla singola categoria)
                    // The rebuilt query keeps the caller's optional codCategoria filter. The
                    // loop's own category is appended as text just below.
                    querycommand = GetQueryRicercaDocumenti(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, TipoPrincipale, archiviazioneAutomatica, ArchiviazioneBarcode, codCategoria, out cmdIn, true);
                    if (bPermessoCategoria)
                    {
                        // These are the conditions under which GetQueryRicercaDocumenti leaves its
                        // text without a WHERE. For example, with every filter empty the fragment
                        // becomes " WHERE CodiceCategoria =3", and in every other case " And
                        // CodiceCategoria =3".
                        if ((strWhere == String.Empty) && (!RicercaSulPrincipale) && !archiviazioneAutomatica && !ArchiviazioneBarcode && !codCategoria.HasValue)
                            querycommand = querycommand + " WHERE CodiceCategoria =" + codiceCategoria.ToString();
                        else
                            querycommand = querycommand + " And  CodiceCategoria =" + codiceCategoria.ToString();
                        if (!string.IsNullOrEmpty(sqlCommand))
                            sqlCommand += " UNION ";
                        sqlCommand += querycommand;
                    }
                    else //filtro sulla visibilità
                    {
                        string ChekQuery = GetQueryRicercaDocVisibUtente(codiceCategoria, Utente, CodiceDitta);
                        if (!string.IsNullOrEmpty(ChekQuery))
                        {
                            if (!string.IsNullOrEmpty(sqlCommand))
                                sqlCommand += " UNION ";
                            // For a restricted category, only records whose ChiaveRecordCategoria
                            // appears as IdCampo in the visibility view are kept. DISTINCT keeps
                            // the output at one row per category and record pair.
                            querycommand = "Select  distinct CodiceCategoria  , ChiaveRecordCategoria   " +
                                "  from (" + querycommand + " )as a " +
                                "inner join (" + ChekQuery + ") as b on a.ChiaveRecordCategoria=b.IdCampo ";
                            sqlCommand += querycommand;
                        }
                    }
                }
            }
            return sqlCommand;
        }
        /// <summary>
        /// Builds the search text over BUS_SalvataggioDoc joined to TestataProspettiva. With
        /// bAllDoc it also selects ChiaveRecordCategoria. The WHERE is opened by strWhere, by the
        /// Principale filter, or by a neutral "1=1" when only flag or category filters apply.
        /// </summary>
        private static string GetQueryRicercaDocumenti(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, string TipoPrincipale, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, int? codCategoria, out SqlCommand cmd, bool bAllDoc)
        {
            string sqlCommand = "SELECT distinct S.CodiceCategoria ";
            if (bAllDoc == true)
            {
                sqlCommand +=  " , S.ChiaveRecordCategoria  ";
            }
            sqlCommand += "FROM  BUS_SalvataggioDoc S inner JOIN TestataProspettiva C ON S.CodiceCategoria=C.Codice";

            if (strWhere != String.Empty)
                sqlCommand += " WHERE " + strWhere;
            if (RicercaSulPrincipale)
            {
                if (strWhere != String.Empty)
                    sqlCommand += " AND S.Principale='" + EscapeApici(TipoPrincipale) + "'";
                else
                    sqlCommand += " WHERE S.Principale='" + EscapeApici(TipoPrincipale) + "'";
            }
            // "WHERE 1=1" is added only when nothing above opened a WHERE but at least one AND
            // fragment follows. This keeps the text valid for every combination of flags.
            if (strWhere == String.Empty && !RicercaSulPrincipale && (archiviazioneAutomatica || ArchiviazioneBarcode || codCategoria.HasValue))
                sqlCommand += " WHERE 1=1";
            if (archiviazioneAutomatica)
            {
                sqlCommand += " AND DaArchiviazioneAutomatica='S'";
            }
            if (ArchiviazioneBarcode)
            {
                sqlCommand += " AND DaArchiviazioneConBarcode='S'";
            }
            if (codCategoria.HasValue)
            {
                sqlCommand += " AND S.CodiceCategoria=@CodCategoria";
            }
            // The dictionary parameters come first. @CodCategoria is always added, as DBNull when
            // no category was requested, even though the text then does not refer to it.
            cmd = CreateSqlCommandParameter(ListaValoriPrincipaleControllati);
            SqlParameter prmCategoria;
            if (codCategoria.HasValue)
                prmCategoria = new SqlParameter("@CodCategoria", codCategoria.Value);
            else
                prmCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            prmCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmCategoria);
            return sqlCommand;
        }
        /// <summary>
        /// Returns the full BUS_SalvataggioDoc rows that match, using the same per-category
        /// permission and visibility narrowing as GetQueryRicercaDocumentiVisibilita, but built on
        /// GetQuery. When the category scan finds nothing, the unfiltered query runs, and it
        /// returns no rows because the scan used the same filter.
        /// </summary>
        public DataTable GetBusDocRicerca(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, string TipoPrincipale, string CodiceDitta, string Utente, bool IsAmministratore)
        {
            string sqlCommand = GetQuery(strWhere, RicercaSulPrincipale, TipoPrincipale, true);
            SqlCommand cmd = CreateSqlCommandParameter(ListaValoriPrincipaleControllati);
            cmd.CommandText = sqlCommand;
            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
            {
                sqlCommand = "";
                string querycommand = "";
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    int codiceCategoria = 0;
                    int.TryParse(dt.Rows[i]["CodiceCategoria"].ToString(), out codiceCategoria);
                    bool bPermessoCategoria = GetPermessoCategoria(CodiceDitta, codiceCategoria, Utente, IsAmministratore);
                    sqlCommand = GetQuery(strWhere, RicercaSulPrincipale, TipoPrincipale, false);
                    if (bPermessoCategoria)
                    {
                        // GetQuery opens a WHERE only when strWhere is present or a Principale
                        // filter is added, so the category filter picks WHERE or AND on the same
                        // test.
                        if ((strWhere == String.Empty) && (!RicercaSulPrincipale))
                            sqlCommand = sqlCommand + " WHERE CodiceCategoria =" + codiceCategoria.ToString();
                        else
                            sqlCommand = sqlCommand + " And  CodiceCategoria =" + codiceCategoria.ToString();
                        if (!string.IsNullOrEmpty(querycommand))
                            querycommand += " UNION ";
                        querycommand += sqlCommand;
                    }
                    else //filtro sulla visibilità
                    {
                        string ChekQuery = GetQueryRicercaDocVisibUtente(codiceCategoria, Utente, CodiceDitta);
                        if (!string.IsNullOrEmpty(ChekQuery))
                        {
                            if (!string.IsNullOrEmpty(querycommand))
                                querycommand += " UNION ";
                            // For a category without full permission, only the rows that appear in
                            // the visibility view by ChiaveRecordCategoria are kept. All columns
                            // of the inner query are selected through a.*.
                            sqlCommand = "Select   a.* " +
                                "  from (" + sqlCommand + " )as a " +
                                "inner join (" + ChekQuery + ") as b on a.ChiaveRecordCategoria=b.IdCampo ";
                            querycommand += sqlCommand;
                        }
                    }
                }
                if (!string.IsNullOrEmpty(querycommand))
                    sqlCommand = querycommand;
            }
            else
                sqlCommand = GetQuery(strWhere, RicercaSulPrincipale, TipoPrincipale, false);
            cmd.CommandText = sqlCommand;
            return TnetSql.ExecuteReader(cmd);
        }
        /// <summary>
        /// Builds a SELECT over the view named "P_" followed by the category header's Descrizione,
        /// filtered by the extended visibility clause for this user, category and ditta with all
        /// permissions. It returns "" when no clause applies, and callers then drop the category.
        /// </summary>
        private static string GetQueryRicercaDocVisibUtente(int categoria, string utente, string CodiceDitta)
        {
            TestataProspettiva testata = TestataProspettiva.GetByPk(categoria);
            string ChekQuery = "";
            ChekQuery = EntityDinamica.EstraiWhereVisibilitaEstesa(utente, categoria, CodiceDitta, false, ClsStrutture.enumPermessi.Tutti);
            if (ChekQuery != string.Empty)
            {
                return ("select *  from [P_" + testata.Descrizione + "]  WHERE " + ChekQuery);
            }
            return "";
        }
        /// <summary>
        /// Administrators get access outright. Other users get access when either lookup returns at
        /// least one category for this id. The lookup with true runs first and the one with false
        /// runs only when the first finds nothing.
        /// </summary>
        private static bool GetPermessoCategoria(string CodiceDitta, int idCategoria, string Utente, bool IsAmministratore)
        {
            bool bPermessoCategoria = false;
            if (IsAmministratore) //operatore corrente amministratore
            {
                bPermessoCategoria = true;
            }
            else
            {
                //categorie associate a operatore come utente
                List<int> listaCategorie = TestataProspettiva.GetCategorieAssociateAUtente(Utente, CodiceDitta, idCategoria, true);
                if (listaCategorie != null && listaCategorie.Count > 0)
                {
                    bPermessoCategoria = true;
                }
                else
                {
                    //categorie associate a operatore come amministratore (include categorie associate a un gruppo a cui l'operatore appartiene)
                    listaCategorie = TestataProspettiva.GetCategorieAssociateAUtente(Utente, CodiceDitta, idCategoria, false);
                    if (listaCategorie != null && listaCategorie.Count > 0)
                    {
                        bPermessoCategoria = true;
                    }
                }
            }
            return bPermessoCategoria;
        }
        /// <summary>
        /// With bSoloCategorie it returns only the distinct category codes. Otherwise it returns
        /// every column of BUS_SalvataggioDoc. The Principale value is quote-escaped before it is
        /// inserted as a literal.
        /// </summary>
        private static string GetQuery(string strWhere, bool RicercaSulPrincipale, string TipoPrincipale, bool bSoloCategorie)
        {
            string sqlCommand = "SELECT ";
            if (bSoloCategorie)
                sqlCommand += " distinct   CodiceCategoria ";
            else
                sqlCommand += " * ";
            sqlCommand += "         FROM  BUS_SalvataggioDoc S  ";
            if (strWhere != String.Empty)
                sqlCommand += " WHERE " + strWhere;
            if (RicercaSulPrincipale)
            {
                if (strWhere != String.Empty)
                    sqlCommand += " AND S.Principale='" + EscapeApici(TipoPrincipale) + "'";
                else
                    sqlCommand += " WHERE S.Principale='" + EscapeApici(TipoPrincipale) + "'";
            }
            return sqlCommand;
        }
        /// <summary>
        /// Checks a column in the database selected by this instance's AziendaBusiness. The table
        /// name is matched with LIKE, so % or _ in Tabella act as wildcards and any matching table
        /// counts.
        /// </summary>
        public bool ChekCampoBusiness(string campo, string Tabella)
        {
            DataTable dt = TnetSql.ExecuteReader(("SELECT column_name " +
                " FROM information_schema.COLUMNS " +
                " WHERE table_name LIKE '" + EscapeApici(Tabella) + "' " +
                " and column_name='" + EscapeApici(campo) + "'"), AziendaBusiness);
            if (dt != null && dt.Rows.Count > 0)
            {
                return true;
            }
            else
            {
                return false;
            }
        }
        /// <summary>
        /// Finds the categories linked to this object, company and type. It tries the exact serie
        /// and registro first, then retries with "*" in place of one or both and finally with an
        /// empty TipologiaOggetto, stopping at the first query that returns rows. For example,
        /// without prima nota and with Serie A and Registro R, the attempts are (A,R), (*,R),
        /// (A,*), (*,*), then (*,*) with an empty type. The out values tell the caller which serie
        /// and registro matched.
        /// </summary>
        public List<int> GetCategorieArchiviazione(out string serieCorretta, out string registroCorretto, bool ArchiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota, int? CodiceCategoria, bool bArchiviazioneMassiva, bool b_BypassSerieRegistroPrimaNota)
        {
            // The outputs start as the instance's own values and are replaced with "*" only by the
            // retry that succeeds.
            serieCorretta = Serie;
            registroCorretto = Registro;
            //Verifica esistenza Associazione Categoria
            string sqlCommand = "SELECT C.Codice as codice,C.Descrizione FROM BUS_LinkOggettiCategorie CB ";
            if (!bPrimaNota)
                sqlCommand += " JOIN TestataProspettiva C ON CB.CodCategoria=C.Codice ";
            sqlCommand += " WHERE CB.AziendaBusiness=@codAziendaBus AND CB.CodOggetto=@CodOggetto AND CB.TipologiaOggetto=@TipologiaOggetto";
            // With the bypass set, the text has no Serie or Registro filter. The retries then
            // differ from the first attempt only where they change TipologiaOggetto.
            if (!b_BypassSerieRegistroPrimaNota)
                sqlCommand = sqlCommand + " AND CB.Serie=@Serie AND CB.Registro=@Registro";
            if (ArchiviazioneAutomatica)
            {
                // A bulk archiving run also accepts links flagged only for
                // ArchiviazioneAutomaticaMassiva.
                if (!bArchiviazioneMassiva)
                    sqlCommand += " AND ArchiviazioneAutomatica='S'";
                else
                    sqlCommand += " AND (ArchiviazioneAutomatica='S' or ArchiviazioneAutomaticaMassiva='S' )";
            }
            if (ArchiviazioneBarcode)
            {
                sqlCommand += " AND  ArchiviazioneConBarcode='S'";
            }
            SqlCommand cmd = new SqlCommand();
            if (CodiceCategoria.HasValue)
            {
                sqlCommand += " AND CB.CodCategoria=@CodCategoria";
                SqlParameter prmCChiaveRecordCategoria = new SqlParameter("@CodCategoria", CodiceCategoria.Value);
                prmCChiaveRecordCategoria.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(prmCChiaveRecordCategoria);
            }
            cmd.CommandText = sqlCommand;
            SqlParameter prmAziendaBus;
            if (AziendaBusiness == null)
                prmAziendaBus = new SqlParameter("@codAziendaBus", DBNull.Value);
            else
                prmAziendaBus = new SqlParameter("@codAziendaBus", AziendaBusiness);
            prmAziendaBus.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmAziendaBus);
            SqlParameter prmCodOgg;
            if (CodiceOggetto == null)
                prmCodOgg = new SqlParameter("@CodOggetto", DBNull.Value);
            else
                prmCodOgg = new SqlParameter("@CodOggetto", CodiceOggetto);
            prmCodOgg.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmCodOgg);
            SqlParameter prmTipoOgg;
            if (TipoOggetto == null)
                prmTipoOgg = new SqlParameter("@TipologiaOggetto", DBNull.Value);
            else
                prmTipoOgg = new SqlParameter("@TipologiaOggetto", TipoOggetto);
            prmTipoOgg.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmTipoOgg);
            // Serie is created as DBNull and filled only when set, so a null Serie matches nothing
            // under default ANSI_NULLS instead of failing.
            SqlParameter prmSerie = new SqlParameter("@Serie", DBNull.Value);
            if (Serie != null)
                prmSerie.Value = Serie;
            prmSerie.SqlDbType = SqlDbType.VarChar;
            SqlParameter prmRegistro;
            if (Registro == null)
                prmRegistro = new SqlParameter("@Registro", DBNull.Value);
            else
                prmRegistro = new SqlParameter("@Registro", Registro);
            prmRegistro.SqlDbType = SqlDbType.VarChar;
            // The Serie and Registro parameters are attached only when the text refers to them. In
            // the bypass case they are attached after the first run (below), so the retries can
            // set their values by name.
            if (!b_BypassSerieRegistroPrimaNota)
            { 
                cmd.Parameters.Add(prmSerie);
                cmd.Parameters.Add(prmRegistro);
            }
            bool bcategoriaTrovata = false;
            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
                bcategoriaTrovata = true;
            if (b_BypassSerieRegistroPrimaNota )
            {
                cmd.Parameters.Add(prmSerie);
                cmd.Parameters.Add(prmRegistro);
            }
            // This retry is reached only for prima nota. It puts the registro wildcard before the
            // serie wildcard, while the non-prima-nota path tries the serie wildcard first.
            if (bPrimaNota && !bcategoriaTrovata)
            {
                //ripeto verifica prendendo registro corretto (jolly *)
                cmd.Parameters[prmRegistro.ParameterName].Value = "*";
                if (Serie == null)
                    cmd.Parameters[prmSerie.ParameterName].Value = DBNull.Value;
                else
                    cmd.Parameters[prmSerie.ParameterName].Value = Serie;
                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    bcategoriaTrovata = true;
                    registroCorretto = "*";
                }
            }
            // The registro parameter is left as it is here. After the prima nota retry it is still
            // "*", so on that path this attempt matches a wildcard for both.
            if (!bcategoriaTrovata)
            {
                //ripeto verifica prendendo serie corretta (jolly *)
                cmd.Parameters[prmSerie.ParameterName].Value = "*";
                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    serieCorretta = "*";
                    bcategoriaTrovata = true;
                }
            }
            if (!bPrimaNota && !bcategoriaTrovata)
            {
                //ripeto verifica prendendo registro corretto (jolly *)
                cmd.Parameters[prmRegistro.ParameterName].Value = "*";
                if (Serie == null)
                    cmd.Parameters[prmSerie.ParameterName].Value = DBNull.Value;
                else
                    cmd.Parameters[prmSerie.ParameterName].Value = Serie;
                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    bcategoriaTrovata = true;
                    registroCorretto = "*";
                }
            }
            if (!bcategoriaTrovata)
            {
                //ripeto verifica prendendo serie e registro corretti (jolly *)
                cmd.Parameters[prmRegistro.ParameterName].Value = "*";
                cmd.Parameters[prmSerie.ParameterName].Value = "*";
                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    bcategoriaTrovata = true;
                    serieCorretta = "*";
                    registroCorretto = "*";
                }
            }
            //verifica per prima nota con tipologia oggetto vuota
            if (!bcategoriaTrovata& bPrimaNota)
            {
                //ripeto verifica prendendo serie e registro corretti (jolly *)
                cmd.Parameters[prmRegistro.ParameterName].Value = "*";
                cmd.Parameters[prmSerie.ParameterName].Value = "*";
                // An empty TipologiaOggetto matches link rows stored with no object type. This is
                // the last retry for prima nota, and the next block repeats it for any case still
                // unmatched.
                cmd.Parameters[prmTipoOgg.ParameterName].Value = "";

                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    bcategoriaTrovata = true;
                    serieCorretta = "*";
                    registroCorretto = "*";
                }
            }
            if (!bcategoriaTrovata)
            {
                cmd.Parameters[prmRegistro.ParameterName].Value = "*";
                cmd.Parameters[prmSerie.ParameterName].Value = "*";
                cmd.Parameters[prmTipoOgg.ParameterName].Value = "";
                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    bcategoriaTrovata = true;
                    serieCorretta = "*";
                    registroCorretto = "*";
                }
            }
            List<int> elencoCategorie = new List<int>();
            if (bcategoriaTrovata)
            {
                // dt holds the result of the last query that ran. Each retry runs only while
                // nothing has matched, so this is the query that succeeded.
                foreach (DataRow dr in dt.Rows)
                {
                    elencoCategorie.Add(Convert.ToInt32(dr["codice"]));
                }
            }
            return elencoCategorie;
        }
        /// <summary>
        /// Returns ProgressivoTipo from the first link row for this company, object, category,
        /// type, serie and registro. On a miss it retries in this order: (*,R), (S,*), (*,*), then
        /// (*,*) with an empty type. It returns 0 when every attempt fails. out_serie and
        /// out_registro start as Serie and Registro and become "*" for the wildcard that matched.
        /// </summary>
        public int TrovaProgressivoTipologiaOggetto(out string out_serie, out string out_registro)
        {
            string sqlCommand = "SELECT ProgressivoTipo " +
                " FROM BUS_LinkOggettiCategorie" +
                " WHERE AziendaBusiness=@AziendaBusiness AND " +
                " CodOggetto=@CodOggetto AND CodCategoria=@CodCategoria AND TipologiaOggetto=@TipologiaOggetto" +
                " AND Serie=@Serie AND Registro=@Registro";
            out_serie = Serie;
            out_registro = Registro;
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = sqlCommand;
            SqlParameter prmCAziendaBus;
            if (AziendaBusiness == null)
                prmCAziendaBus = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else
                prmCAziendaBus = new SqlParameter("@AziendaBusiness", AziendaBusiness);
            prmCAziendaBus.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmCAziendaBus);
            SqlParameter prmCCodOgg;
            if (CodiceOggetto == null)
                prmCCodOgg = new SqlParameter("@CodOggetto", DBNull.Value);
            else
                prmCCodOgg = new SqlParameter("@CodOggetto", CodiceOggetto);
            prmCCodOgg.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmCCodOgg);
            SqlParameter prmCCodCategoria;
            // The category parameter depends on CodiceOggetto, not on CodiceCategoria. With a null
            // object code it is sent as DBNull, and so is a null CodiceCategoria.
            if (CodiceOggetto == null)
                prmCCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                prmCCodCategoria = new SqlParameter("@CodCategoria", CodiceCategoria);
            prmCCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmCCodCategoria);
            SqlParameter prmCTipologiaOggetto;
            if (TipoOggetto == null)
                prmCTipologiaOggetto = new SqlParameter("@TipologiaOggetto", DBNull.Value);
            else
                prmCTipologiaOggetto = new SqlParameter("@TipologiaOggetto", TipoOggetto);
            prmCTipologiaOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmCTipologiaOggetto);
            SqlParameter prmSerie = new SqlParameter("@Serie", DBNull.Value);
            if (Serie != null)
                prmSerie.Value = Serie;
            prmSerie.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmSerie);
            SqlParameter prmRegistro;
            if (Registro == null)
                prmRegistro = new SqlParameter("@Registro", DBNull.Value);
            else
                prmRegistro = new SqlParameter("@Registro", Registro);
            prmRegistro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmRegistro);
            DataTable dt = TnetSql.ExecuteReader(cmd);            
            if (dt != null && dt.Rows.Count > 0)
                return Convert.ToInt32(dt.Rows[0]["ProgressivoTipo"]);
            else 
            {
                //ripeto verifica prendendo serie corretta (jolly *)
                cmd.Parameters[prmSerie.ParameterName].Value = "*";
                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    out_serie = "*";
                    return Convert.ToInt32(dt.Rows[0]["ProgressivoTipo"]);
                }
                else
                {
                    //ripeto verifica prendendo registro corretto (jolly *)
                    cmd.Parameters[prmRegistro.ParameterName].Value = "*";
                    // Serie is restored because the previous attempt set it to "*". Only the
                    // registro is a wildcard in this try.
                    if (Serie == null)
                        cmd.Parameters[prmSerie.ParameterName].Value = DBNull.Value;
                    else
                        cmd.Parameters[prmSerie.ParameterName].Value = Serie;
                    dt = TnetSql.ExecuteReader(cmd);
                    if (dt != null && dt.Rows.Count > 0)
                    {
                        out_registro = "*";
                        return Convert.ToInt32(dt.Rows[0]["ProgressivoTipo"]);
                    }
                    else
                    {
                        //ripeto verifica prendendo serie e registro corretti (jolly *)
                        cmd.Parameters[prmRegistro.ParameterName].Value = "*";
                        cmd.Parameters[prmSerie.ParameterName].Value = "*";
                        dt = TnetSql.ExecuteReader(cmd);
                        if (dt != null && dt.Rows.Count > 0)
                        {
                            out_serie = "*";
                            out_registro = "*";
                            return Convert.ToInt32(dt.Rows[0]["ProgressivoTipo"]);
                        }
                        else
                        {
                            //ripeto verifica prendendo tipologia oggetto vuota
                            cmd.Parameters[prmCTipologiaOggetto.ParameterName].Value = "";
                            dt = TnetSql.ExecuteReader(cmd);
                            if (dt != null && dt.Rows.Count > 0)
                            {
                                out_serie = "*";
                                out_registro = "*";
                                return Convert.ToInt32(dt.Rows[0]["ProgressivoTipo"]);
                            }
                            else
                                return 0;
                        }
                    }
                }
            } 
        }
        /// <summary>
        /// Returns false as soon as a mapped NomeCampoBus has no column in TabellaBus of the
        /// business database, checked with ChekCampoBusiness. It returns true when every mapped
        /// field exists, when there is no mapping, or when the reader returns null. serie and
        /// registro are used as given, with no wildcard retry.
        /// </summary>
        public bool ControllaCampiAssociazioneBusinessBusinessFile(int progressivoTipo, string serie, string registro, string TabellaBus)
        {
            string sqlCommand = "SELECT NomeCampoBus " +
                       "FROM BUS_Link_CampiOggetto_CampiCategoria " +
                       "WHERE AziendaBusiness=@AziendaBusiness AND CodOggetto=@CodOggetto" +
                       " AND ProgressivoTipo=@ProgressivoTipo " +
                       "AND CodCategoria=@CodCategoria " +
                       "AND Serie=@Serie AND Registro=@Registro";
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = sqlCommand;
            SqlParameter prmAziendaBus;
            if (AziendaBusiness == null)
                prmAziendaBus = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else
                prmAziendaBus = new SqlParameter("@AziendaBusiness", AziendaBusiness);
            prmAziendaBus.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmAziendaBus);
            SqlParameter prmCodOgg;
            if (CodiceOggetto == null)
                prmCodOgg = new SqlParameter("@CodOggetto", DBNull.Value);
            else
                prmCodOgg = new SqlParameter("@CodOggetto", CodiceOggetto);
            prmCodOgg.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmCodOgg);
            SqlParameter prmCodCategoria;
            if (CodiceOggetto == null)
                prmCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                prmCodCategoria = new SqlParameter("@CodCategoria", CodiceCategoria);
            prmCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmCodCategoria);
            SqlParameter prmProgressivoTipo = new SqlParameter("@ProgressivoTipo", progressivoTipo);
            prmProgressivoTipo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmProgressivoTipo);
            SqlParameter prmSerie = new SqlParameter("@Serie", serie);
            prmSerie.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmSerie);
            SqlParameter prmRegistro = new SqlParameter("@Registro", registro);
            prmRegistro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmRegistro);
            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null)
            {
                foreach (DataRow dr in dt.Rows)
                {
                    if (!ChekCampoBusiness(dr["NomeCampoBus"].ToString(), TabellaBus))
                        return false;   // Il campo non esiste.
                }
            }
            return true;
        }
        /// <summary>
        /// Maps CodiceCampoBed to NomeCampoBus for one object, category, ProgressivoTipo, serie and
        /// registro. ToDictionary throws if two rows share a CodiceCampoBed. The direct casts throw
        /// on a NULL in either column.
        /// </summary>
        public Dictionary<int, string> GetElencoCampiOggetto(int progressivoTipo, string serie, string registro)
        {
            string sqlCommand = "SELECT NomeCampoBus,CodiceCampoBed " +
                "FROM BUS_Link_CampiOggetto_CampiCategoria " +
                "WHERE AziendaBusiness=@AziendaBusiness AND CodOggetto=@CodOggetto " +
                "AND ProgressivoTipo=@ProgressivoTipo " +
                "AND CodCategoria=@CodCategoria " +
                "AND Serie=@Serie AND Registro=@Registro";
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = sqlCommand;
            SqlParameter prmCAziendaBus;
            if (AziendaBusiness == null)
                prmCAziendaBus = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else
                prmCAziendaBus = new SqlParameter("@AziendaBusiness", AziendaBusiness);
            prmCAziendaBus.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmCAziendaBus);
            SqlParameter prmCCodOgg;
            if (CodiceOggetto == null)
                prmCCodOgg = new SqlParameter("@CodOggetto", DBNull.Value);
            else
                prmCCodOgg = new SqlParameter("@CodOggetto", CodiceOggetto);
            prmCCodOgg.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmCCodOgg);
            SqlParameter prmCCodCategoria;
            if (CodiceOggetto == null)
                prmCCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                prmCCodCategoria = new SqlParameter("@CodCategoria", CodiceCategoria);
            prmCCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmCCodCategoria);
            SqlParameter prmTPrimaChiave = new SqlParameter("@ProgressivoTipo", progressivoTipo);
            prmTPrimaChiave.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmTPrimaChiave);
            SqlParameter prmSerie = new SqlParameter("@Serie", serie);
            prmSerie.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmSerie);
            SqlParameter prmRegistro = new SqlParameter("@Registro", registro);
            prmRegistro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmRegistro);
            DataTable dt = TnetSql.ExecuteReader(cmd);
            return dt.AsEnumerable().Select(dr => new { codCampoBed = dr["CodiceCampoBed"], nomeCampoBus = dr["NomeCampoBus"] })
                .ToDictionary(kvp => (int)kvp.codCampoBed, kvp => (string)kvp.nomeCampoBus);
        }
        /// <summary>
        /// Fixes the Principale filter to "N". It takes effect only when RicercaSulPrincipale is
        /// true.
        /// </summary>
        public List<int> GetIdRicercaNonPrincipali(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, int codCategoria, int idDoc)
        {
            return GetIdRicerca(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, codCategoria, idDoc, "N");
        }
        /// <summary>
        /// Fixes the Principale filter to "S". It takes effect only when RicercaSulPrincipale is
        /// true.
        /// </summary>
        public List<int> GetIdRicercaPrincipali(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, int codCategoria, int idDoc)
        {
            return GetIdRicerca(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, codCategoria, idDoc, "S");
        }
        /// <summary>
        /// Searches principal rows ("S") with permission checks enforced, since the bypass is
        /// false.
        /// </summary>
        public Dictionary<int, List<int>> GetListaDocumentiRicerca(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, int? CodiceCategoria, string CodiceDitta, string Utente, bool IsAmministratore)
        {
            return GetListaDocumentiRicerca(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, "S", archiviazioneAutomatica, ArchiviazioneBarcode, CodiceCategoria, CodiceDitta, Utente, IsAmministratore, false);
        }
        /// <summary>
        /// Searches principal rows with no archiving-flag or category filter and with permissions
        /// enforced.
        /// </summary>
        public Dictionary<int, List<int>>  GetListaDocumentiRicerca(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, string CodiceDitta, string Utente, bool IsAmministratore)
        {
            return GetListaDocumentiRicerca(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, "S", false, false, null, CodiceDitta, Utente, IsAmministratore, false);
        }
        /// <summary>
        /// Same as the previous overload but filters on Principale "N" when RicercaSulPrincipale is
        /// set.
        /// </summary>
        public Dictionary<int, List<int>> GetListaDocumentiRicercaNonPrincipali(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, string CodiceDitta, string Utente, bool IsAmministratore)
        {
            return GetListaDocumentiRicerca(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, "N", false, false, null, CodiceDitta, Utente, IsAmministratore, false);
        }
        /// <summary>
        /// Reads the listed columns from a table in the business database of this instance. It
        /// returns the row only when exactly one distinct row comes back. Zero rows, several rows
        /// or a null result give null. ElencoCampoBus is joined directly to FROM, so it has to end
        /// in a space or a closing bracket.
        /// </summary>
        public DataRow getValoresBusCampo(string ElencoCampoBus,string tabellaBus, string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati)
        {
            // The table name is wrapped in brackets with any ] doubled, so a name such as a]b
            // becomes [a]]b].
            string sqlCommand = "SELECT distinct " + ElencoCampoBus + "FROM [" + (tabellaBus ?? "").Replace("]", "]]") + "] ";
            if (strWhere != String.Empty)
                sqlCommand += " WHERE " + strWhere;
            SqlCommand cmd = CreateSqlCommandParameter(ListaValoriPrincipaleControllati);
            cmd.CommandText = sqlCommand;
            // A CommandTimeout of 0 lets the query run with no time limit.
            cmd.CommandTimeout = 0;
            DataTable dt = TnetSql.ExecuteReaderBus(cmd, AziendaBusiness);
            if (dt != null && dt.Rows.Count == 1)
            {
                return dt.Rows[0];
            }
            return null;
        }
        /// <summary>
        /// Returns the first row's first column as a string, or string.Empty when nothing matches.
        /// For pn_nregiva in prinot the rows are sorted descending, so the highest value is the one
        /// returned.
        /// </summary>
        public string getValoreBusCampo(string nomeCampoBus, string tabellaBus, string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati)
        {
            string sqlCommand = "SELECT [" + (nomeCampoBus ?? "").Replace("]", "]]") + "] FROM [" + (tabellaBus ?? "").Replace("]", "]]") + "] ";
            if (strWhere != String.Empty)
                sqlCommand += " WHERE " + strWhere;
            if ((tabellaBus == "prinot") && (nomeCampoBus == "pn_nregiva"))
                sqlCommand += " ORDER BY [" + nomeCampoBus + "] DESC";
            SqlCommand cmd = CreateSqlCommandParameter(ListaValoriPrincipaleControllati);
            cmd.CommandText = sqlCommand;
            DataTable dt = TnetSql.ExecuteReaderBus(cmd, AziendaBusiness);

            if (dt != null && dt.Rows.Count > 0)
            {
                return dt.Rows[0][0].ToString();
            }

            return string.Empty;
        }
        /// <summary>
        /// Makes one parameter, named @ plus the key, for each dictionary entry with a non-null
        /// value. Its type comes from the same-named column of BUS_SalvataggioDoc, even when the
        /// command targets another table. Keys with a null value get no parameter, so the caller's
        /// where text must not refer to them.
        /// </summary>
        private static SqlCommand CreateSqlCommandParameter(Dictionary<string, string> ListaValoriPrincipaleControllati)
        {
            SqlCommand result = new SqlCommand();
            string filterH = string.Join(" , ", ListaValoriPrincipaleControllati.Select(x => "'" + EscapeApici(x.Key) + "'").ToArray());
            DataTable dt = TnetSql.ExecuteReader("SELECT column_name, data_type " +
            " FROM information_schema.COLUMNS " +
            " WHERE table_name = 'BUS_SalvataggioDoc' " +
            " and column_name in (" + filterH + ")");
            foreach (KeyValuePair<string, string> item in ListaValoriPrincipaleControllati)
            {
                if (item.Value != null)
                {
                    SqlParameter prm = new SqlParameter("@" + item.Key, item.Value);
                    string selectwhere = "column_name ='" + EscapeApici(item.Key) + "'";
                    // DataTable.Select returns an empty array for a key that is not a
                    // BUS_SalvataggioDoc column, so the [0] index throws and the caller's catch,
                    // if any, handles it.
                    string category = dt.Select(selectwhere)[0]["data_type"].ToString();
                    prm.SqlDbType  = ClsUtilityCompareCampi.GetSqlDbType(category);
                    result.Parameters.Add(prm);
                }
            }
            return result;
        }
        /// <summary>
        /// Returns TabellaGestionale from the first matching link row, or string.Empty when none
        /// matches. The serie and registro passed in are used as given, with no wildcard retry.
        /// </summary>
        public string GetTabellaGestionalePerRecuperoDati(int progressivoTipo, string serie, string registro)
        {
            string sqlCommand = "SELECT TabellaGestionale " +
                "FROM BUS_LinkOggettiCategorie " +
                "WHERE AziendaBusiness=@AziendaBusiness AND CodOggetto=@CodOggetto AND CodCategoria=@CodCategoria " +
                "AND ProgressivoTipo=@ProgressivoTipo " +
                "AND Serie=@Serie AND Registro=@Registro";
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = sqlCommand;
            SqlParameter prmAziendaBus;
            if (AziendaBusiness == null)
                prmAziendaBus = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else
                prmAziendaBus = new SqlParameter("@AziendaBusiness", AziendaBusiness);
            prmAziendaBus.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmAziendaBus);
            SqlParameter prmCodOgg;
            if (CodiceOggetto == null)
                prmCodOgg = new SqlParameter("@CodOggetto", DBNull.Value);
            else
                prmCodOgg = new SqlParameter("@CodOggetto", CodiceOggetto);
            prmCodOgg.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmCodOgg);
            SqlParameter prmCodCategoria;
            if (CodiceOggetto == null)
                prmCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                prmCodCategoria = new SqlParameter("@CodCategoria", CodiceCategoria);
            prmCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmCodCategoria);
            SqlParameter prmProgressivoTipo = new SqlParameter("@ProgressivoTipo", progressivoTipo);
            prmProgressivoTipo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmProgressivoTipo);
            SqlParameter prmSerie = new SqlParameter("@Serie", serie);
            prmSerie.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmSerie);
            SqlParameter prmRegistro = new SqlParameter("@Registro", registro);
            prmRegistro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmRegistro);
            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
                return dt.Rows[0]["TabellaGestionale"].ToString();
            return string.Empty;
        }
        /// <summary>
        /// Returns every BUS_SalvataggioDoc row for the category and record. Both values are ints,
        /// so writing them into the text cannot break the quoting.
        /// </summary>
        public static DataTable GetDT(int idDocumento, int idCategoria)
        {
            DB_InfoBus ibus = new DB_InfoBus();
            DataTable dt = TnetSql.ExecuteReader("SELECT * FROM BUS_SalvataggioDoc " +
            " where CodiceCategoria=" + idCategoria.ToString() +
            "and ChiaveRecordCategoria=" + idDocumento.ToString());
            return dt;
        }
        /// <summary>
        /// Restituisce informazioni da salvataggio documenti su Schemadb x businness
        /// </summary>
        /// <param name="idDocumento"></param>
        /// <param name="idCategoria"></param>
        public static DB_InfoBus Get(int idDocumento, int idCategoria)
        {
            // Loads the general data from the first row. It then adds one ClsInfoSalvataggio per
            // row, with its principal flag, Id and the values of its non-null columns. With no
            // rows the result is a default instance with an empty list. If the reader returns
            // null, ListaInfoSalvataggio stays null.
            DB_InfoBus ibus = new DB_InfoBus();
            DataTable dt = TnetSql.ExecuteReader("SELECT * FROM BUS_SalvataggioDoc " +
            " where CodiceCategoria=" + idCategoria.ToString() +
            "and ChiaveRecordCategoria=" + idDocumento.ToString());
            List<Campo> elencocampiBusiness = GetElencoCampiBUS_SalvataggioDoc();
            if (dt != null)
            {
                if ((dt.Rows.Count > 0))
                    ibus = GetInfoGenerali(dt.Rows[0]);
                ibus.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    ClsInfoSalvataggio item = new ClsInfoSalvataggio();
                    DataRow rd = dt.Rows[i];
                    ClsInfoSalvataggio infoSalvataggio = new ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = false;
                    // Principale is trimmed and upper-cased, so "s" and " S " both mark the
                    // principal entry. NULL or any other value counts as not principal.
                    if ((rd["principale"] != DBNull.Value) && (rd["principale"].ToString().Trim().ToUpper() == "S"))
                    {
                        infoSalvataggio.bPrincipale = true;
                    }
                    if (rd["Id"] != DBNull.Value)
                    {
                        infoSalvataggio.ID = Convert.ToInt32(rd["Id"]);
                    }
                    infoSalvataggio.ListCampiValore = LoadElencoCampiValori(rd, elencocampiBusiness);
                    ibus.ListaInfoSalvataggio.Add(infoSalvataggio);
                }
            }
            return ibus;
        }
        /// <summary>
        /// Restituisce informazioni da salvataggio fascicoli su Schemadb x businness
        /// </summary>
        /// <param name="idFascicolo"></param>
        public static DB_InfoBus GetByIdFascicolo(int idFascicolo)
        {
            // Loads the rows of a fascicolo and marks every one as principal, so SalvaFascicolo
            // writes each of them back. The general data is taken from the first row only.
            DB_InfoBus ibus = new DB_InfoBus();
            DataTable dt = TnetSql.ExecuteReader("SELECT * FROM BUS_FascicoliAutomatici " +
            "where CodFascicolo=" + idFascicolo.ToString());
            List<Campo> elencocampiBusiness = GetElencoCampiBUS_FascicoliAutomatici();
            if (dt != null)
            {
                if ((dt.Rows.Count > 0))
                    ibus = GetInfoGeneraliDaFascicolo(dt.Rows[0]);
                ibus.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    ClsInfoSalvataggio item = new ClsInfoSalvataggio();
                    DataRow rd = dt.Rows[i];
                    ClsInfoSalvataggio infoSalvataggio = new ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = true;
                    infoSalvataggio.ListCampiValore = LoadElencoCampiValori(rd, elencocampiBusiness);
                    ibus.ListaInfoSalvataggio.Add(infoSalvataggio);
                }
            }
            return ibus;
        }
        /// <summary>
        /// Keeps only the non-null columns, keyed by the name reported by INFORMATION_SCHEMA.
        /// Values are stored through ToString, so dates and decimals take the format of the current
        /// culture.
        /// </summary>
        private static Dictionary<string, string> LoadElencoCampiValori(DataRow rd, List<Campo> elencocampiBusiness)
        {
            Dictionary<string, string> result = new Dictionary<string, string>();
            foreach (Campo _campo in elencocampiBusiness)
            {
                if (rd[_campo.Nome] != DBNull.Value)
                {
                    result.Add(_campo.Nome, rd[_campo.Nome].ToString());
                }
            }
            return result;
        }
        /// <summary>
        /// Deletes the single row with this Id for the instance's category and record in a
        /// one-command transaction. idBus 0 is sent as NULL, and under default ANSI_NULLS "Id =
        /// NULL" matches nothing, so nothing is deleted. Errors come back in errore with a false
        /// result.
        /// </summary>
        public bool Delete(int idBus, out string errore)
        {
            errore = string.Empty;
            bool esito = true;
            TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
            try
            {
                SqlCommand cmd = new SqlCommand();
                SqlParameter prmc;
                if (_CodiceCategoria == null) prmc = new SqlParameter("@CodiceCategoria", DBNull.Value);
                else prmc = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
                prmc.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(prmc);
                SqlParameter prmk;
                if (_ChiaveRecordCategoria == null) prmk = new SqlParameter("@ChiaveRecordCategoria", DBNull.Value);
                else prmk = new SqlParameter("@ChiaveRecordCategoria", _ChiaveRecordCategoria);
                prmk.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(prmk);
                SqlParameter prmid;
                if (idBus == 0) prmid = new SqlParameter("@Id", DBNull.Value);
                else prmid = new SqlParameter("@Id", idBus);
                prmid.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(prmid);
                cmd.CommandText = "DELETE BUS_SalvataggioDoc WHERE Id=@Id AND CodiceCategoria = @CodiceCategoria AND ChiaveRecordCategoria = @ChiaveRecordCategoria";
                coll.AddCommand(cmd);
                TnetSql.ExecuteTransaction(coll);
            }
            catch (Exception ex)
            {
                esito = false;
                errore = ex.Message;
            }
            return esito;
        }
        /// <summary>
        /// Deletes every BUS_SalvataggioDoc row for the instance's category and record in one
        /// transaction. A null key is bound as NULL and therefore deletes nothing.
        /// </summary>
        public bool Delete(out string errore)
        {
            errore = string.Empty;
            bool esito = true;
            TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
            List<Campo> elencocampiBusiness = GetElencoCampiBUS_SalvataggioDoc();
            try
            {
                SqlCommand cmd = new SqlCommand();
                SqlParameter prmc;
                if (_CodiceCategoria == null) prmc = new SqlParameter("@CodiceCategoria", DBNull.Value);
                else prmc = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
                prmc.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(prmc);
                SqlParameter prmk;
                if (_ChiaveRecordCategoria == null) prmk = new SqlParameter("@ChiaveRecordCategoria", DBNull.Value);
                else prmk = new SqlParameter("@ChiaveRecordCategoria", _ChiaveRecordCategoria);
                prmk.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(prmk);
                cmd.CommandText = "DELETE BUS_SalvataggioDoc WHERE CodiceCategoria = @CodiceCategoria AND ChiaveRecordCategoria = @ChiaveRecordCategoria";
                coll.AddCommand(cmd);
                TnetSql.ExecuteTransaction(coll);
            }
            catch (Exception ex)
            {
                esito = false;
                errore = ex.Message;
            }
            return esito;
        }
        /// <summary>
        /// Salvataggio dei campi di businness in  BUS_SalvataggioDoc
        /// </summary>
        /// <param name="ElencoBus"></param>
        /// <param name="msgErrore"></param>
        public bool AggiungiBusSalvataggioDoc(Dictionary<string, string> ElencoBus, ref string msgErrore)
        {
            // Checks every key against the BUS_SalvataggioDoc columns first, trimmed and
            // case-insensitive, and fails with a message naming the first unknown key before
            // anything is written. It then inserts a principal row through GetInsert, which skips
            // the insert when an identical row already exists. On an exception msgErrore receives
            // the full exception text.
            try
            {
                List<Campo> elencocampiBusiness = GetElencoCampiBUS_SalvataggioDoc();
                foreach (KeyValuePair<string, string> item in ElencoBus)
                {
                    Campo _campo = elencocampiBusiness.Find(x => x.Nome.ToString().ToLower().Trim() == item.Key.ToString().ToLower().Trim());
                    if (_campo == null)
                    {
                        msgErrore = "Il campo :'" + item .Key + "' non è presente nella tabella BUS_SalvataggioDoc";
                        return false;
                    }
                }
                TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
                SqlCommand cmd;
                // GetInsert binds the flag and key values from the instance fields, so those
                // fields must hold the intended values before this call.
                cmd = GetInsert(CodiceCategoria, ChiaveRecordCategoria, true, ElencoBus, "S", "N", "N", elencocampiBusiness);
                coll.AddCommand(cmd);
                TnetSql.ExecuteTransaction(coll);
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Replaces the saved rows of this category and record in one transaction: a DELETE
        /// followed by one insert per ListaInfoSalvataggio entry, so the rows are either all
        /// replaced or all left as they were. Verifica runs first, and a length error becomes a
        /// false result with its message.
        /// </summary>
        public bool Salva(out string errore)
        {
            errore = string.Empty;
            bool esito = true;
            TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
            List<Campo> elencocampiBusiness = GetElencoCampiBUS_SalvataggioDoc();
            try
            {
                Verifica();
                SqlCommand cmd = new SqlCommand();
                SqlParameter prmc;
                if (_CodiceCategoria == null) prmc = new SqlParameter("@CodiceCategoria", DBNull.Value);
                else prmc = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
                prmc.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(prmc);
                SqlParameter prmk;
                if (_ChiaveRecordCategoria == null) prmk = new SqlParameter("@ChiaveRecordCategoria", DBNull.Value);
                else prmk = new SqlParameter("@ChiaveRecordCategoria", _ChiaveRecordCategoria);
                prmk.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(prmk);
                string aggFiltroWhere = string.Empty;
                // When an object code is set, the DELETE is narrowed to the rows that share the
                // principal entry's values for the fields listed in that object's
                // CampiSalvataggioDoc. Rows belonging to other key values of the same record
                // survive. For example, with "pn_numreg,pn_datreg" and a principal pn_numreg of
                // "12", the text gains " AND pn_numreg = @pn_numreg".
                if (!string.IsNullOrEmpty(CodiceOggetto))
                {
                    string[] aCampiSalvataggioDoc = BUS_Oggetti.GetByPk(CodiceOggetto).CampiSalvataggioDoc.Split(',');
                    if (ListaInfoSalvataggio != null && aCampiSalvataggioDoc != null)
                    {
                        for (int i = 0; i < ListaInfoSalvataggio.Count; i++)
                        {

                            if (ListaInfoSalvataggio[i].bPrincipale)
                            {
                                for (int cmp = 0; cmp < aCampiSalvataggioDoc.Length; cmp++)
                                {
                                    string campoSalvataggioDoc = aCampiSalvataggioDoc[cmp].ToString();
                                    if (ListaInfoSalvataggio[i].ListCampiValore.TryGetValue(campoSalvataggioDoc, out string valorecampo))
                                    {
                                        // Empty or missing values add no condition, so the delete
                                        // narrows only on the fields the principal entry actually
                                        // carries.
                                        if (!string.IsNullOrEmpty(valorecampo))
                                        {
                                            Campo _campoGeorefernziale = elencocampiBusiness.Find(x => x.Nome.ToLower() == campoSalvataggioDoc.ToLower());
                                            // The parameter type comes from the table column found
                                            // case-insensitively. A listed field that is not a
                                            // column makes Find return null, and the .Tipo access
                                            // throws, which aborts the save.
                                            SqlParameter prmcc = new SqlParameter("@" + campoSalvataggioDoc, ClsUtilityCompareCampi.GetSqlDbType(_campoGeorefernziale.Tipo));
                                            prmcc.Value = valorecampo;
                                            aggFiltroWhere += " AND " + campoSalvataggioDoc.Trim() + " = @" + campoSalvataggioDoc;
                                            cmd.Parameters.Add(prmcc);
                                        }
                                    }
                                }
                                // Only the first principal entry feeds the delete filter. Later
                                // principal entries are still inserted but do not widen the
                                // delete.
                                break;
                            }
                        }
                    }
                }
                cmd.CommandText = "DELETE BUS_SalvataggioDoc WHERE CodiceCategoria = @CodiceCategoria AND ChiaveRecordCategoria = @ChiaveRecordCategoria " + aggFiltroWhere;
                coll.AddCommand(cmd);
                if (ListaInfoSalvataggio != null)
                {
                    for (int i = 0; i < ListaInfoSalvataggio.Count; i++)
                    {
                        // The same column list is passed on every iteration. The builder removes
                        // the key and flag columns from it in place, and repeating that removal
                        // changes nothing.
                        SqlCommand cmdIn = GetInsertNoCheckEXISTS(CodiceCategoria, ChiaveRecordCategoria, ListaInfoSalvataggio[i].bPrincipale, ListaInfoSalvataggio[i].ListCampiValore, DaArchiviazioneAutomatica, DaArchiviazioneConBarcode, DaAssociazioneDifferita, elencocampiBusiness);
                        coll.AddCommand(cmdIn);
                    }
                }
                TnetSql.ExecuteTransaction(coll);
            }
            catch (Exception ex)
            {
                esito = false;
                errore = ex.Message;
            }
            return esito;
        }
        /// <summary>
        /// Updates the BUS_FascicoliAutomatici row of CodFascicolo with the non-null values of each
        /// principal entry, all in one transaction. Entries that are not principal are ignored.
        /// </summary>
        public bool AddKeyBusToFascicolo(out string errore)
        {
            //usata per aggiunta episodiche
            errore = string.Empty;
            bool esito = true;
            TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
            List<Campo> elencocampiBusiness = GetElencoCampiBUS_FascicoliAutomatici();
            try
            {
                if (ListaInfoSalvataggio != null)
                {
                    for (int i = 0; i < ListaInfoSalvataggio.Count; i++)
                    {
                        if (ListaInfoSalvataggio[i].bPrincipale)
                        {
                            SqlCommand cmdIn = GetUpdateFascicolo(CodFascicolo, ListaInfoSalvataggio[i].ListCampiValore, elencocampiBusiness);
                            coll.AddCommand(cmdIn);
                        }
                    }
                }
                TnetSql.ExecuteTransaction(coll);
            }
            catch (Exception ex)
            {
                esito = false;
                errore = ex.Message;
            }
            return esito;
        }
        /// <summary>
        /// Salvataggio delle chiavi business del fascicolo in BUS_FascicoliAutomatici
        /// </summary>
        /// <param name="bdelete"></param>
        /// <param name="errore"></param>
        public bool SalvaFascicolo(bool bdelete, out string errore)
        {
            // Optionally deletes the fascicolo's rows first, then inserts or updates each
            // principal entry, all in one transaction. It inserts when bdelete is set or when
            // BUS_FascicoliAutomatici.GetByPk finds no row, and otherwise it updates.
            errore = string.Empty;
            bool esito = true;
            TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
            List<Campo> elencocampiBusiness = GetElencoCampiBUS_FascicoliAutomatici();
            try
            {
                if (bdelete)
                {
                    SqlCommand cmd = new SqlCommand();
                    SqlParameter prmc = new SqlParameter("@CodFascicolo", CodFascicolo);
                    prmc.SqlDbType = SqlDbType.Int;
                    cmd.Parameters.Add(prmc);
                    cmd.CommandText = "DELETE BUS_FascicoliAutomatici WHERE CodFascicolo = @CodFascicolo";
                    coll.AddCommand(cmd);
                }
                // The single | always calls GetByPk, even when bdelete already forces an insert.
                // The lookup runs before the transaction, so it sees the rows as they were before
                // the delete.
                bool bInsert = (BUS_FascicoliAutomatici.GetByPk(CodFascicolo) == null) | bdelete;
                if (ListaInfoSalvataggio != null)
                {
                    for (int i = 0; i < ListaInfoSalvataggio.Count; i++)
                    {
                        if (ListaInfoSalvataggio[i].bPrincipale)
                        {
                            if (bInsert)
                            {
                                SqlCommand cmdIn = GetInsertFascicolo(CodFascicolo, ListaInfoSalvataggio[i].ListCampiValore, elencocampiBusiness);
                                coll.AddCommand(cmdIn);
                            }
                            else
                            {
                                SqlCommand cmdIn = GetUpdateFascicolo(CodFascicolo, ListaInfoSalvataggio[i].ListCampiValore, elencocampiBusiness);
                                coll.AddCommand(cmdIn);
                            }
                        }
                    }
                }
                TnetSql.ExecuteTransaction(coll);
            }
            catch (Exception ex)
            {
                esito = false;
                errore = ex.Message;
            }
            return esito;
        }
        private SqlCommand GetInsert(int? CodiceCategoria, int? ChiaveRecordCategoria, bool principale, Dictionary<string, string> dValoriCampo, string DaArchiviazioneAutomatica, string DaArchiviazioneConBarcode, string DaAssociazioneDifferita, List<Campo> elencocampiBusiness)
        {
            // These removals change the caller's list in place. The fixed columns are written
            // explicitly below, and the lower-case passes catch columns whose schema spelling uses
            // different case.
            elencocampiBusiness.RemoveAll(x => x.Nome == "Id");
            elencocampiBusiness.RemoveAll(x => x.Nome == "CodiceCategoria");
            elencocampiBusiness.RemoveAll(x => x.Nome == "ChiaveRecordCategoria");
            elencocampiBusiness.RemoveAll(x => x.Nome == "DaArchiviazioneAutomatica");
            elencocampiBusiness.RemoveAll(x => x.Nome == "DaAssociazioneDifferita");
            elencocampiBusiness.RemoveAll(x => x.Nome == "DaArchiviazioneConBarcode");
            elencocampiBusiness.RemoveAll(x => x.Nome == "Principale");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "principale");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "id");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "codicecategoria");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "chiaverecordcategoria");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "daarchiviazioneautomatica");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "daassociazionedifferita");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "daarchiviazioneconbarcode");
            elencocampiBusiness.RemoveAll(x => x.Nome == "AziendaBusiness");
           
            SqlCommand cmd = new SqlCommand();
            string sql = " DECLARE @ID AS int";
            // Id is MAX+1 computed inside the same batch. Starting from an empty table the first
            // id is 1.
            sql += " SELECT @ID=ISNULL(Max(Id),0)+1 FROM BUS_SalvataggioDoc";
            sql += " INSERT INTO BUS_SalvataggioDoc (Id, CodiceCategoria, ChiaveRecordCategoria, DaArchiviazioneAutomatica,   DaAssociazioneDifferita, DaArchiviazioneConBarcode, Principale, AziendaBusiness";
            string sqlval = ") VALUES (@Id, @CodiceCategoria, @ChiaveRecordCategoria, @DaArchiviazioneAutomatica, @DaAssociazioneDifferita,"
                   + "  @DaArchiviazioneConBarcode, @Principale, @AziendaBusiness";
            string wherestr = " WHERE CodiceCategoria=@CodiceCategoria and  ChiaveRecordCategoria =@ChiaveRecordCategoria and DaArchiviazioneAutomatica=@DaArchiviazioneAutomatica and DaAssociazioneDifferita= @DaAssociazioneDifferita and DaArchiviazioneConBarcode=@DaArchiviazioneConBarcode and  Principale=@Principale and AziendaBusiness= @AziendaBusiness";
            SqlParameter prmp = new SqlParameter("@Principale", "N");
            if (principale)
                prmp = new SqlParameter("@Principale", "S");
            prmp.SqlDbType = SqlDbType.Char;
            cmd.Parameters.Add(prmp);
            SqlParameter prmc;
            // The key, flag and company parameters are read from the instance fields, not from the
            // like-named method arguments.
            if (_CodiceCategoria == null) prmc = new SqlParameter("@CodiceCategoria", DBNull.Value);
            else prmc = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
            prmc.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmc);
            SqlParameter prmk;
            if (_ChiaveRecordCategoria == null) prmk = new SqlParameter("@ChiaveRecordCategoria", DBNull.Value);
            else prmk = new SqlParameter("@ChiaveRecordCategoria", _ChiaveRecordCategoria);
            prmk.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmk);
            SqlParameter prmDaArchiviazioneAutomatica;
            if (_DaArchiviazioneAutomatica == null) prmDaArchiviazioneAutomatica = new SqlParameter("@DaArchiviazioneAutomatica", DBNull.Value);
            else prmDaArchiviazioneAutomatica = new SqlParameter("@DaArchiviazioneAutomatica", _DaArchiviazioneAutomatica);
            prmDaArchiviazioneAutomatica.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmDaArchiviazioneAutomatica);
            SqlParameter prmDaAssociazioneDifferita;
            if (_DaAssociazioneDifferita == null) prmDaAssociazioneDifferita = new SqlParameter("@DaAssociazioneDifferita", DBNull.Value);
            else prmDaAssociazioneDifferita = new SqlParameter("@DaAssociazioneDifferita", _DaAssociazioneDifferita);
            prmDaAssociazioneDifferita.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmDaAssociazioneDifferita);
            SqlParameter prmDaArchiviazioneConBarcode;
            if (_DaArchiviazioneConBarcode == null) prmDaArchiviazioneConBarcode = new SqlParameter("@DaArchiviazioneConBarcode", DBNull.Value);
            else prmDaArchiviazioneConBarcode = new SqlParameter("@DaArchiviazioneConBarcode", _DaArchiviazioneConBarcode);
            prmDaArchiviazioneConBarcode.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmDaArchiviazioneConBarcode);
            SqlParameter prmaz;
            if (AziendaBusiness == null) prmaz = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else prmaz = new SqlParameter("@AziendaBusiness", AziendaBusiness);
            prmaz.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmaz);
            foreach (Campo _campo in elencocampiBusiness)
            {
                sql += " , " + _campo.Nome;
                sqlval += " , @" + _campo.Nome;
                SqlParameter prm = new SqlParameter("@" + _campo.Nome, DBNull.Value);
                prm.SqlDbType = ClsUtilityCompareCampi.GetSqlDbType(_campo.Tipo);
                string whereAggiunta = _campo.Nome + " IS NULL ";
                // Dictionary keys are matched case-insensitively. If two keys differ only in case,
                // the first one enumerated is used. A missing key or a null value leaves the
                // parameter as DBNull and the guard as IS NULL.
                if (dValoriCampo.Where(x => x.Key.ToLower() == _campo.Nome.ToLower()).Count() > 0)
                {
                    if (dValoriCampo.Where(x => x.Key.ToLower() == _campo.Nome.ToLower()).First().Value != null)
                    {
                        prm.Value = dValoriCampo.Where(x => x.Key.ToLower() == _campo.Nome.ToLower()).First().Value;
                        whereAggiunta = _campo.Nome + "= @" + _campo.Nome;
                    }
                }
                wherestr += " AND " + whereAggiunta;
                cmd.Parameters.Add(prm);
            }
            // The guard is placed in front of the DECLARE and INSERT, and END closes the block
            // after the values list.
            wherestr = " IF NOT EXISTS (SELECT CodiceCategoria, ChiaveRecordCategoria FROM BUS_SalvataggioDoc  " + wherestr + ") BEGIN ";
            sql = wherestr + sql + sqlval + ") END";
            cmd.CommandText = sql;
            return cmd;
        }
        /// <summary>
        /// Builds the same insert as GetInsert, with Id as MAX+1 and the key, flag and company
        /// values from the instance fields, but without the existence guard. The row is always
        /// inserted, which is why Salva deletes the old rows earlier in the same transaction.
        /// </summary>
        private SqlCommand GetInsertNoCheckEXISTS(int? CodiceCategoria, int? ChiaveRecordCategoria, bool principale, Dictionary<string, string> dValoriCampo, string DaArchiviazioneAutomatica, string DaArchiviazioneConBarcode, string DaAssociazioneDifferita, List<Campo> elencocampiBusiness)
        {
            elencocampiBusiness.RemoveAll(x => x.Nome == "Id");
            elencocampiBusiness.RemoveAll(x => x.Nome == "CodiceCategoria");
            elencocampiBusiness.RemoveAll(x => x.Nome == "ChiaveRecordCategoria");
            elencocampiBusiness.RemoveAll(x => x.Nome == "DaArchiviazioneAutomatica");
            elencocampiBusiness.RemoveAll(x => x.Nome == "DaAssociazioneDifferita");
            elencocampiBusiness.RemoveAll(x => x.Nome == "DaArchiviazioneConBarcode");
            elencocampiBusiness.RemoveAll(x => x.Nome == "Principale");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "principale");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "id");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "codicecategoria");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "chiaverecordcategoria");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "daarchiviazioneautomatica");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "daassociazionedifferita");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "daarchiviazioneconbarcode");
            elencocampiBusiness.RemoveAll(x => x.Nome == "AziendaBusiness");

            SqlCommand cmd = new SqlCommand();
            string sql = " DECLARE @ID AS int";
            sql += " SELECT @ID=ISNULL(Max(Id),0)+1 FROM BUS_SalvataggioDoc";
            sql += " INSERT INTO BUS_SalvataggioDoc (Id, CodiceCategoria, ChiaveRecordCategoria, DaArchiviazioneAutomatica,   DaAssociazioneDifferita, DaArchiviazioneConBarcode, Principale, AziendaBusiness";
            string sqlval = ") VALUES (@Id, @CodiceCategoria, @ChiaveRecordCategoria, @DaArchiviazioneAutomatica, @DaAssociazioneDifferita,"
                   + "  @DaArchiviazioneConBarcode, @Principale, @AziendaBusiness";
            string wherestr = " WHERE CodiceCategoria=@CodiceCategoria and  ChiaveRecordCategoria =@ChiaveRecordCategoria and DaArchiviazioneAutomatica=@DaArchiviazioneAutomatica and DaAssociazioneDifferita= @DaAssociazioneDifferita and DaArchiviazioneConBarcode=@DaArchiviazioneConBarcode and  Principale=@Principale and AziendaBusiness= @AziendaBusiness";
            SqlParameter prmp = new SqlParameter("@Principale", "N");
            if (principale)
                prmp = new SqlParameter("@Principale", "S");
            prmp.SqlDbType = SqlDbType.Char;
            cmd.Parameters.Add(prmp);
            SqlParameter prmc;
            if (_CodiceCategoria == null) prmc = new SqlParameter("@CodiceCategoria", DBNull.Value);
            else prmc = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
            prmc.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmc);
            SqlParameter prmk;
            if (_ChiaveRecordCategoria == null) prmk = new SqlParameter("@ChiaveRecordCategoria", DBNull.Value);
            else prmk = new SqlParameter("@ChiaveRecordCategoria", _ChiaveRecordCategoria);
            prmk.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmk);
            SqlParameter prmDaArchiviazioneAutomatica;
            if (_DaArchiviazioneAutomatica == null) prmDaArchiviazioneAutomatica = new SqlParameter("@DaArchiviazioneAutomatica", DBNull.Value);
            else prmDaArchiviazioneAutomatica = new SqlParameter("@DaArchiviazioneAutomatica", _DaArchiviazioneAutomatica);
            prmDaArchiviazioneAutomatica.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmDaArchiviazioneAutomatica);
            SqlParameter prmDaAssociazioneDifferita;
            if (_DaAssociazioneDifferita == null) prmDaAssociazioneDifferita = new SqlParameter("@DaAssociazioneDifferita", DBNull.Value);
            else prmDaAssociazioneDifferita = new SqlParameter("@DaAssociazioneDifferita", _DaAssociazioneDifferita);
            prmDaAssociazioneDifferita.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmDaAssociazioneDifferita);
            SqlParameter prmDaArchiviazioneConBarcode;
            if (_DaArchiviazioneConBarcode == null) prmDaArchiviazioneConBarcode = new SqlParameter("@DaArchiviazioneConBarcode", DBNull.Value);
            else prmDaArchiviazioneConBarcode = new SqlParameter("@DaArchiviazioneConBarcode", _DaArchiviazioneConBarcode);
            prmDaArchiviazioneConBarcode.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmDaArchiviazioneConBarcode);
            SqlParameter prmaz;
            if (AziendaBusiness == null) prmaz = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else prmaz = new SqlParameter("@AziendaBusiness", AziendaBusiness);
            prmaz.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmaz);
            foreach (Campo _campo in elencocampiBusiness)
            {
                sql += " , " + _campo.Nome;
                sqlval += " , @" + _campo.Nome;
                SqlParameter prm = new SqlParameter("@" + _campo.Nome, DBNull.Value);
                prm.SqlDbType = ClsUtilityCompareCampi.GetSqlDbType(_campo.Tipo);
                string whereAggiunta = _campo.Nome + " IS NULL ";
                if (dValoriCampo.Where(x => x.Key.ToLower() == _campo.Nome.ToLower()).Count() > 0)
                {
                    if (dValoriCampo.Where(x => x.Key.ToLower() == _campo.Nome.ToLower()).First().Value != null)
                    {
                        prm.Value = dValoriCampo.Where(x => x.Key.ToLower() == _campo.Nome.ToLower()).First().Value;
                        whereAggiunta = _campo.Nome + "= @" + _campo.Nome;
                    }
                }
                wherestr += " AND " + whereAggiunta;
                cmd.Parameters.Add(prm);
            }
             // The text sent to the server is only the INSERT wrapped in BEGIN and END.
             wherestr =  " BEGIN ";
            sql = wherestr + sql + sqlval + ") END";
            cmd.CommandText = sql;
            return cmd;
        }
        /// <summary>
        /// Inserts one BUS_FascicoliAutomatici row with every remaining schema column. Unlike
        /// GetInsert, keys are matched to column names case-sensitively, so a key spelled with
        /// different case is written as NULL. CodFascicolo is bound from the field _codFascicolo.
        /// </summary>
        private SqlCommand GetInsertFascicolo(int CodFascicolo, Dictionary<string, string> dValoriCampo, List<Campo> elencocampiBusiness)
        {
            elencocampiBusiness.RemoveAll(x => x.Nome == "AziendaBusiness");
            elencocampiBusiness.RemoveAll(x => x.Nome == "CodFascicolo");
            SqlCommand cmd = new SqlCommand();
            string sql = " INSERT INTO BUS_FascicoliAutomatici (CodFascicolo , AziendaBusiness";
            string sqlval = ") VALUES ( @CodFascicolo, @AziendaBusiness";            
            SqlParameter prmk =  new SqlParameter("@CodFascicolo", _codFascicolo);
            prmk.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmk);
            SqlParameter prmaz;
            if (AziendaBusiness == null) prmaz = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else prmaz = new SqlParameter("@AziendaBusiness", AziendaBusiness);
            prmaz.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmaz);
            foreach (Campo _campo in elencocampiBusiness)
            {
                sql += " , " + _campo.Nome;
                sqlval += " , @" + _campo.Nome;
                SqlParameter prm = new SqlParameter("@" + _campo.Nome, DBNull.Value);
                prm.SqlDbType = ClsUtilityCompareCampi.GetSqlDbType(_campo.Tipo);
                if (dValoriCampo.Where(x => x.Key == _campo.Nome).Count() > 0)
                {
                    if (dValoriCampo.Where(x => x.Key == _campo.Nome).First().Value != null)
                    {
                        prm.Value = dValoriCampo.Where(x => x.Key == _campo.Nome).First().Value;
                    }
                }
                cmd.Parameters.Add(prm);
            }
            sql = sql + sqlval + ")";
            cmd.CommandText = sql;
            return cmd;
        }
        /// <summary>
        /// Updates only the columns that have a non-null value in the dictionary, matched
        /// case-sensitively. Setting CodFascicolo to itself gives the SET list a first item, so
        /// each later fragment can begin with a comma. With a null AziendaBusiness the WHERE
        /// compares to NULL and updates nothing.
        /// </summary>
        private SqlCommand GetUpdateFascicolo(int CodFascicolo, Dictionary<string, string> dValoriCampo, List<Campo> elencocampiBusiness)
        {
            elencocampiBusiness.RemoveAll(x => x.Nome == "AziendaBusiness");
            elencocampiBusiness.RemoveAll(x => x.Nome == "CodFascicolo");
            SqlCommand cmd = new SqlCommand();
            string sql = " Update  BUS_FascicoliAutomatici set CodFascicolo=@CodFascicolo ";            
            string wherestr = " CodFascicolo=@CodFascicolo and  AziendaBusiness=@AziendaBusiness";
            SqlParameter prmk = new SqlParameter("@CodFascicolo", _codFascicolo);
            prmk.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmk);
            SqlParameter prmaz;
            if (AziendaBusiness == null) prmaz = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else prmaz = new SqlParameter("@AziendaBusiness", AziendaBusiness);
            prmaz.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmaz);
            foreach (Campo _campo in elencocampiBusiness)
            {
                if (dValoriCampo.Where(x => x.Key == _campo.Nome).Count() > 0)
                {
                    if (dValoriCampo.Where(x => x.Key == _campo.Nome).First().Value != null)
                    {
                        sql += " , " + _campo.Nome;
                        sql += " = @" + _campo.Nome;
                        SqlParameter prm = new SqlParameter("@" + _campo.Nome, DBNull.Value);
                        prm.SqlDbType = ClsUtilityCompareCampi.GetSqlDbType(_campo.Tipo);
                        prm.Value = dValoriCampo.Where(x => x.Key == _campo.Nome).First().Value;
                        cmd.Parameters.Add(prm);
                    }                     
                }
            }
            sql = sql + " WHERE " + wherestr;
            cmd.CommandText = sql;
            return cmd;
        }
        /// <param name="filtriUpdate">parametri di update</param>
        /// <param name="filtriWhere">parametri filtro</param>
        /// <param name="filtriInsert">parametri in caso di mancata chiave associazione</param>
        public bool AggiornamentoMassivoInsertSecondario(Dictionary<string, object> filtriUpdate, Dictionary<string, object> filtriWhere, Dictionary<string, object> filtriInsert, ref string msg)
        { 
            // If any row matches filtriWhere, those rows get the filtriUpdate values through
            // AggiornamentoMassivo. Otherwise, for each row matching filtriInsert, a non-principal
            // row is added that copies that row's key, flags and company and carries the update
            // values. Each insert runs in its own transaction, and the method returns true even
            // when no row matched.
            string sqlWhere = "";
            SqlCommand cmdWhere = new SqlCommand();
            if (!GetFiltroWhere(filtriWhere,ref  cmdWhere, ref sqlWhere, ref msg)) return false;
            string sql = "select * from  BUS_SalvataggioDoc " + sqlWhere;
            cmdWhere.CommandText = sql;
            DataTable dt = TnetSql.ExecuteReader(cmdWhere);
            if (dt != null & dt.Rows.Count > 0)
            {
                //uno o più record trovati
                return AggiornamentoMassivo(filtriUpdate, filtriWhere, ref msg);
            }
            else
            {
                //Altrimenti eseguire insert massivo che alleghi a tutti i filtri (where update e where insert) oltre campo chiave (CodiceCategoria ed CodiceCategoriaPrincipale)
                if (filtriInsert == null)
                    return false;
                // A new command is required because the first one already holds the @w_ parameters
                // for filtriWhere, and GetFiltroWhere would add parameters with the same names.
                cmdWhere = new SqlCommand();
                sqlWhere = "";
                if (!GetFiltroWhere(filtriInsert, ref cmdWhere, ref sqlWhere, ref msg)) return false;

                sql = "select * from  BUS_SalvataggioDoc " + sqlWhere;
                cmdWhere.CommandText = sql;
                dt = TnetSql.ExecuteReader(cmdWhere);
                if (dt != null & dt.Rows.Count > 0)
                {
                    List<Campo> elencocampiBusiness = GetElencoCampiBUS_SalvataggioDoc();
                    foreach (DataRow dr in dt.Rows)
                    {
                        Dictionary<string, string> filtriUpdaterecord = new Dictionary<string, string>();
                        foreach (KeyValuePair<string, object> itemUpdate in filtriUpdate)
                        {
                            // Values are converted with ToString, so every update value must be
                            // non-null.
                            filtriUpdaterecord.Add(itemUpdate.Key, itemUpdate.Value.ToString());
                        }
                        // The instance fields are overwritten from each source row because
                        // GetInsert binds its key, flags and company from them. After the loop the
                        // instance holds the last row's values.
                        _CodiceCategoria = (int)dr["CodiceCategoria"];
                        _ChiaveRecordCategoria = (int)dr["ChiaveRecordCategoria"];
                        _DaArchiviazioneAutomatica = dr["DaArchiviazioneAutomatica"].ToString();
                        _DaAssociazioneDifferita = dr["DaAssociazioneDifferita"].ToString();
                        _DaArchiviazioneConBarcode = dr["DaArchiviazioneConBarcode"].ToString();
                        AziendaBusiness = dr["AziendaBusiness"].ToString();
                        SqlCommand cmd = GetInsert ((int)dr["CodiceCategoria"],
                            (int)dr["ChiaveRecordCategoria"], false, filtriUpdaterecord,
                            dr["DaArchiviazioneAutomatica"].ToString(),
                            dr["DaArchiviazioneConBarcode"].ToString(),
                            dr["DaAssociazioneDifferita"].ToString(),
                            elencocampiBusiness);
                        TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
                        coll.AddCommand(cmd);
                        TnetSql.ExecuteTransaction(coll);
                    }
                }
                return true;
            }
        }

        public static bool AggiornamentoMassivo(Dictionary<string, object> filtriUpdate, Dictionary<string, object> filtriWhere, ref string msg) {
             SqlCommand cmd = new SqlCommand();
            string sqlSet = "";
            foreach (KeyValuePair<string, object> itemUpdate in filtriUpdate)
            {
                // The first item adds no comma and every later item adds ", ", so the SET list has
                // no leading or trailing comma.
                if (sqlSet == "")
                    sqlSet = "";
                else
                    sqlSet += ", ";
                sqlSet = sqlSet + itemUpdate.Key + " = @u_" + itemUpdate.Key;
                filtro ft = filtro.GetSysColumnsType("BUS_SalvataggioDoc", itemUpdate.Key);
                if (ft == null)
                {
                    msg = "Campo " + itemUpdate.Key + " non trovato nella tabella BUS_SalvataggioDoc. Aggiornamento massivo valori non effettuabile";
                    return false;
                }
                SqlParameter prm = new SqlParameter("@u_" + itemUpdate.Key, itemUpdate.Value);
                // The type name from the column lookup is parsed as a SqlDbType, ignoring case. A
                // name that is not an enum member makes Enum.Parse throw, and this happens outside
                // the try block.
                prm.SqlDbType = (SqlDbType)(Enum.Parse(typeof(SqlDbType), ft.descrizione, true));
                cmd.Parameters.Add(prm);

            }
            string sqlWhere = "";
            if (!GetFiltroWhere(filtriWhere, ref cmd, ref sqlWhere, ref msg)) return false;

            string sql = "update BUS_SalvataggioDoc set " + sqlSet + sqlWhere;
            cmd.CommandText = sql;
            try
            {
                // Only the execution is inside the try. A failing update returns false without
                // setting msg.
                TnetSql.ExecuteNonQuery(cmd);
                return true;
            }
            catch (Exception ex)
            {
                return false;
            }
        }
        private static bool GetFiltroWhere(Dictionary<string, object> filtriWhere, ref SqlCommand cmd, ref string sqlWhere, ref string msg)
        {
            sqlWhere = "";
            if (filtriWhere != null)
            {
                sqlWhere += " where ";
                string sqlFiltro = "";
                foreach (KeyValuePair<string, object> itemUpdate in filtriWhere)
                {
                    if (sqlFiltro == "")
                        sqlFiltro = "";
                    else
                        sqlFiltro += " AND ";
                    sqlFiltro = sqlFiltro + itemUpdate.Key + " = @w_" + itemUpdate.Key;
                    filtro ft = filtro.GetSysColumnsType("BUS_SalvataggioDoc", itemUpdate.Key);
                    if (ft == null)
                    {
                        msg = "Campo " + itemUpdate.Key + " non trovato nella tabella BUS_SalvataggioDoc. Aggiornamento massivo valori non effettuabile";
                        return false;
                    }
                    SqlParameter prmw = new SqlParameter("@w_" + itemUpdate.Key, itemUpdate.Value);
                    prmw.SqlDbType = (SqlDbType)(Enum.Parse(typeof(SqlDbType), ft.descrizione, true));
                    cmd.Parameters.Add(prmw);
                }
                sqlWhere += sqlFiltro;
            }
            return true;
        }
        /// <summary>
        /// Reads the listed columns of one category record, keeping only rows where every listed
        /// column is non-null. It returns the first distinct row as column-name to string, or null
        /// when no row qualifies. For example, "a,b" adds "AND (a is not null) AND (b is not
        /// null)". listaCampi is used as raw SQL in both the select list and the filters.
        /// </summary>
        public static Dictionary<string, string> GetElencoCampiAggiornaMappatura(int codCategoria, int idDocumento, string listaCampi)
        {
            string[] arrayCampi = listaCampi.Split(',');
            string sqlCommand = "select distinct " + listaCampi +
              "   FROM         BUS_SalvataggioDoc " +
              " WHERE     (CodiceCategoria = @CodCategoria) AND (ChiaveRecordCategoria = @idDoc) ";
            foreach (string campo in arrayCampi)
            {
                sqlCommand += " AND (" + campo + " is not null) ";
            }
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = sqlCommand;
            SqlParameter prmCa = new SqlParameter("@CodCategoria", codCategoria);
            prmCa.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmCa);
            SqlParameter prmDoc = new SqlParameter("@idDoc", idDocumento);
            prmDoc.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmDoc);
            DataTable dt = TnetSql.ExecuteReader(cmd);
            Dictionary<string, string> dictionatyCampi = null;
            if (dt != null && dt.Rows.Count > 0)
            {
                dictionatyCampi = new Dictionary<string, string>();
                foreach (DataColumn column in dt.Columns)
                {
                    dictionatyCampi.Add(column.ColumnName, dt.Rows[0][column.ColumnName].ToString());
                }
            }
            return dictionatyCampi;
        }
        /// <summary>
        /// Enforces the column lengths before Salva builds any command. DaArchiviazioneAutomatica,
        /// DaAssociazioneDifferita and DaArchiviazioneConBarcode allow 1 character, codditt 12 and
        /// AziendaBusiness 100. Null or empty values are not checked, and the first violation
        /// throws.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_DaArchiviazioneAutomatica))
            {
                if (_DaArchiviazioneAutomatica.Length > 1)
                    throw new Exception("Campo DaArchiviazioneAutomatica: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_codditt))
            {
                if (_codditt.Length > 12)
                    throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_DaAssociazioneDifferita))
            {
                if (_DaAssociazioneDifferita.Length > 1)
                    throw new Exception("Campo DaAssociazioneDifferita: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_AziendaBusiness))
            {
                if (_AziendaBusiness.Length > 100)
                    throw new Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_DaArchiviazioneConBarcode))
            {
                if (_DaArchiviazioneConBarcode.Length > 1)
                    throw new Exception("Campo DaArchiviazioneConBarcode: la lunghezza eccede i 1 caratteri consentiti");
            }
        }
        private bool _IsNew;
        private int? _Id;
        private int? _CodiceCategoria;
        private int? _ChiaveRecordCategoria;
        private string _DaArchiviazioneAutomatica;
        private string _codditt;
        private string _DaAssociazioneDifferita;
        private string _DaArchiviazioneConBarcode;
        private string _AziendaBusiness;
        /// <summary>
        /// The object fields start as string.Empty, so a null test such as CodiceOggetto == null is
        /// false until a caller assigns null explicitly.
        /// </summary>
        private string _codiceOggetto = string.Empty;
        private string _tipoOggetto = string.Empty;
        private string _registro = string.Empty;
        private string _tipo = string.Empty;
        private string _serie = string.Empty;
        /// <summary>
        /// -1 marks a fascicolo number that has not been set. The fascicolo commands bind this
        /// field directly.
        /// </summary>
        private int _codFascicolo = -1;
        private bool _aggiornamentoListaCampiDaMappatua;
        private enumTipoProvenienza _provenienza;
        private List<ClsInfoSalvataggio> _listaInfoSalvataggio;

        /// <summary>
        /// Serie and Registro start as "*" and Provenienza as CONFIMPORTjSON. GetInfoGenerali
        /// replaces these only from non-null columns or from a flag set to "S".
        /// </summary>
        public DB_InfoBus()
        {
            _provenienza = enumTipoProvenienza.CONFIMPORTjSON;
            _registro = "*";
            _serie = "*";
        }
    }
}
