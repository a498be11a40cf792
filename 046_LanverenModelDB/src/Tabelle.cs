/*
 * Maps rows of the Tabelle table to objects and back, and copies rows from a linked external table
 * into a base table. Rows are loaded through GetByDataReader and GetByReaderRow, which start every
 * entity from constructor defaults and then mark it as not new. Writes go through AddParameters
 * and the Insert, Update and Delete command builders, and Verifica checks string lengths first.
 * Save and GetSaveCommand use IsNew to choose between insert and update. AggiornaDaGestionale
 * loads the field mapping, builds a select on the external table, runs ControlloCampiUnivoci on
 * the same parameterised command, deletes the matching base rows, and then inserts one base row
 * per external row. Several methods read TnetSql.ConnectionString, and the backup overload of
 * GetAllCollection_Ord changes it for the length of one read.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Text;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Interaface to 'Tabelle' table
    /// </summary>
    public class Tabelle : EntityGeneric
    {
        /// <summary>
        /// Stays null until a reader row or a caller sets it. AddParameters and GetDeleteCommand
        /// send DBNull when it is null, and NN_Codice turns null into 0.
        /// </summary>
        private int? _Codice;
        private string _Descrizione;
        private string _CaricamentoAutomaticoDatiInCategorie;
        private string _Generale;
        private string _Schedulazione;
        private string _CodiceOggettoBus;
        private string _IdentificativoAssociazioneMultipla;
        /// <summary>
        /// Set to true by the constructor and to false by GetByReaderRow. Save and GetSaveCommand
        /// read it to choose between INSERT and UPDATE.
        /// </summary>
        private bool _IsNew;

        /// <summary>
        /// Column names that VerificaOrdinamento uses as the only allowed terms in an ORDER BY
        /// clause.
        /// </summary>
        public struct Columns
        {
            public const string Codice = "Codice";
            public const string Descrizione = "Descrizione";
            public const string CaricamentoAutomaticoDatiInCategorie = "CaricamentoAutomaticoDatiInCategorie";
            public const string Generale = "Generale";
            public const string Schedulazione = "Schedulazione";
            public const string CodiceOggettoBus = "CodiceOggettoBus";
            public const string IdentificativoAssociazioneMultipla = "IdentificativoAssociazioneMultipla";
        }

        #region Metodi addizionali
        /// <summary>
        /// The backup connection string is set on TnetSql itself and is not passed to the query.
        /// GetByDataReader picks it up when it opens its own connection.
        /// </summary>
        public static Tabelle_Collection GetAllCollection_Ord(string ColsOrder, bool UsabackUp)
        {
            if (UsabackUp)
            {
                TnetSql.ConnectionString = TnetSql._strConnBackUp;
            }
            Tabelle_Collection lstResult;
            try
            {
                // VerificaOrdinamento runs inside the try block. If it throws ArgumentException,
                // the finally block still resets the connection string.
                lstResult = GetByDataReader(new SqlCommand("SELECT * FROM Tabelle ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
            }
            finally
            {
                if (UsabackUp)
                {
                    // Runs on success and on any exception, so the backup string is in effect only
                    // for this one read.
                    TnetSql.ResetStringaConnessione();
                }
            }

            return lstResult;
        }

        /// <summary>
        /// Estrapola la lista di tabelle su cui l'utente ha diritti di lettura o scrittura (se bScrittura=true estrapola solo le tabelle su cui può scrivere)
        /// </summary>
        /// <param name="par_Utente"></param>
        /// <param name="par_Ditta"></param>
        /// <param name="bScrittura"></param>
        /// <returns></returns>
        public static List<int> GetTabelleBaseAssociateAUtente(object par_Utente, object par_Ditta, bool bScrittura)
        {
            SqlCommand cmd = new SqlCommand();

            List<int> listaTabelle = new List<int>();
            // A code is returned only if read or write is granted at all three levels: the user's
            // group rights (DirittiGruppi), the company rights (DirittiDitta) and the
            // group-company rights (DirittiGruppiDitta), for Tipo 'T'. DISTINCT collapses
            // duplicates, so a user in two groups that both grant code 5 gets a single 5.
            string sql = " SELECT DISTINCT DirittiGruppi.Codice as codiceCategoria "
                            + " FROM         Gruppi_AssociazioneUtenti "
                            + " INNER JOIN  DirittiGruppi  "
                            + " ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppi.CodGruppo "
                            + " INNER JOIN DirittiDitta "
                            + " ON DirittiGruppi.Tipo = DirittiDitta.Tipo AND DirittiGruppi.Codice = DirittiDitta.Codice "
                            + " INNER JOIN  DirittiGruppiDitta "
                            + " ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppiDitta.CodGruppo AND DirittiDitta.Ditta = DirittiGruppiDitta.CodiceDitta "
                            + " WHERE     (Gruppi_AssociazioneUtenti.Utente = @Utente)  "
                            + " AND (DirittiDitta.Ditta = @Ditta) "
                            + " AND (DirittiGruppi.Tipo = 'T')  "
                            + " AND (DirittiDitta.Lettura = 'S' or DirittiDitta.Scrittura='S') "
                            + " AND (DirittiGruppi.Lettura = 'S' or DirittiGruppi.Scrittura = 'S')"
                            + " AND (DirittiGruppiDitta.Lettura = 'S' or DirittiGruppiDitta.Scrittura = 'S')";

            // Adds a write requirement at all three levels on top of the read-or-write conditions.
            // Without it, read-only rights are enough.
            if (bScrittura)
            {
                sql += " AND (DirittiGruppi.Scrittura = 'S') AND (DirittiDitta.Scrittura = 'S') and (DirittiGruppiDitta.Scrittura = 'S') ";
            }

            cmd.CommandText = sql;

            SqlParameter par = new SqlParameter("@Utente", par_Utente);
            par.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(par);

            SqlParameter par2 = new SqlParameter("@Ditta", par_Ditta);
            par2.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(par2);

            // A null DataTable leaves the list empty. Otherwise each codiceCategoria value is
            // converted with Convert.ToInt32.
            System.Data.DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null)
                listaTabelle = dt.AsEnumerable().Select(row => Convert.ToInt32(row["codiceCategoria"])).ToList();

            return listaTabelle;
        }

        /// <summary>
        /// Estrapola la lista di tabelle su cui la ditta ha diritti di lettura o scrittura (se bScrittura=true estrapola solo le tabelle su cui può scrivere)
        /// </summary>
        /// <param name="par_Ditta"></param>
        /// <param name="bScrittura"></param>
        /// <returns></returns>
        public static List<int> GetTabelleBaseAssociateADitta(object par_Ditta, bool bScrittura)
        {
            SqlCommand cmd = new SqlCommand();

            List<int> listaTabelle = new List<int>();
            // Checks only the company-level DirittiDitta rights and ignores group membership, so
            // it can return codes that the user-level method would filter out.
            string sql = "  select DISTINCT Codice as codiceCategoria "
                            + " from DirittiDitta "
                            + " WHERE      (DirittiDitta.Ditta = @Ditta)   "
                            + " and  DirittiDitta.Tipo ='T'  "
                            + " AND  (DirittiDitta.Lettura = 'S' or DirittiDitta.Scrittura='S')";

            // With bScrittura only rows with Scrittura = 'S' qualify. Otherwise read or write is
            // enough.
            if (bScrittura)
            {
                sql += "  AND (DirittiDitta.Scrittura = 'S') ";
            }

            cmd.CommandText = sql;

            SqlParameter par2 = new SqlParameter("@Ditta", par_Ditta);
            par2.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(par2);

            System.Data.DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null)
                listaTabelle = dt.AsEnumerable().Select(row => Convert.ToInt32(row["codiceCategoria"])).ToList();

            return listaTabelle;
        }

        /// <summary>
        /// Builds but does not run a command that deletes every Tabelle row whose CodiceDitta
        /// equals the given value. A null name is sent as DBNull.
        /// </summary>
        public SqlCommand GetDeleteCommand(string nomeDitta)
        {
            SqlCommand cmd = new SqlCommand();

            SqlParameter par;
            if (nomeDitta == null)
            {
                par = new SqlParameter("@Ditta", System.DBNull.Value);
            }
            else
            {
                par = new SqlParameter("@Ditta", nomeDitta);
            }
            par.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(par);

            cmd.CommandText = "DELETE Tabelle WHERE CodiceDitta = @Ditta  " ;

            return cmd;
        }

        /// <summary>
        /// Returns the first row of the query result when several share the description, and null
        /// when none match.
        /// </summary>
        public static Tabelle GetByDescrizione(object par_Descrizione)
        {
            Tabelle_Query Query = new Tabelle_Query();
            Query.AddWhereUguale("Descrizione", par_Descrizione);
            Tabelle_Collection tmpColl = Query.GetCollection();
            if (tmpColl.Count > 0)
                return tmpColl[0];
            else
                return null;  
        }

        #region GetNotGenerale

        /// <summary>
        /// Returns the rows whose Generale column equals "N".
        /// </summary>
        public static Tabelle_Collection GetNotGenerale()
        {
            Tabelle_Query query = new Tabelle_Query();
            query.AddWhereUguale("Generale", "N");
            return query.GetCollection();
        }

        #endregion

        #region GetProgressivo
        public static int GetProgressivo()
        {
            // MAX over an empty table returns one row holding NULL. The ?? turns that into 0, so
            // the first code is 1, and a table whose highest Codice is 41 gives 42.
            object oMax = TnetSql.ExecuteReader("SELECT MAX(Codice) AS massimo FROM  [Tabelle]").Rows[0].Field<int?>(0) ?? 0;

            return Convert.ToInt32(oMax.ToString()) + 1;
        } 
        #endregion

        /// <summary>
        /// Aggiorna la tabella corrente legata alla tabella gestionale
        /// </summary>
        /// <param name="AziendaBusiness"></param>
        /// <param name="CodiceDittaBF"></param>
        /// <param name="ValoreFiltroChiave"></param>
        /// <param name="lstFiltri"></param>
        /// <returns></returns>
        public bool AggiornaDaGestionale(string AziendaBusiness, string CodiceDittaBF, string ValoreFiltroChiave, List<ClsFiltroGenerico> lstFiltri, bool bTestEsistenza, out string sErrore, out bool bAllineamentoNonEffettuabile, out bool bAllineamentoNonEffettuabileCampi, out bool bAllineamentoNonEffettuabileNoChiave, out bool bAllineamentoNonEffettuabileCampiUnivociNonMappati, out bool bAllineamentoNonEffettuabileCampiUnivociNoContieneDatiUnivoci, out string descrCampoTabellaGestionale, out string descrTabellaGestionale)
        {
            // Every out value is set before any check, so each early return leaves defined values.
            // Each failure path sets its own flag: bAllineamentoNonEffettuabile for a missing
            // link, the Campi flag for missing fields, NoChiave when no key is mapped, the two
            // unique-field flags, or sErrore when an insert fails.
            sErrore = "";
            bAllineamentoNonEffettuabile = false;
            bAllineamentoNonEffettuabileCampi = false;
            bAllineamentoNonEffettuabileNoChiave = false;
            bAllineamentoNonEffettuabileCampiUnivociNonMappati = false;
            bAllineamentoNonEffettuabileCampiUnivociNoContieneDatiUnivoci = false;
            descrCampoTabellaGestionale = null;
            descrTabellaGestionale = null;

            //carico il link
            BUS_LinkTabBaseTabGestionale linkTab = BUS_LinkTabBaseTabGestionale.GetByPk(AziendaBusiness, Codice);

            // When no link row exists for this AziendaBusiness and this table's Codice, the method
            // stops before any query on the external table.
            if (linkTab == null)
            {
                bAllineamentoNonEffettuabile = true;
                return false;
            }

            //prelevo i campi
            System.Text.StringBuilder sbSql = new System.Text.StringBuilder();
            // Each row pairs a mapped base field with its external column name and carries that
            // field's CampiTabella metadata (name, type, default, key and autoincrement flags).
            sbSql.Append("SELECT A.CodCampoTabBase, A.CampoTabellaGestionale,C.Nome,C.Tipo,  C.ValDefault, C.ChiavePrimaria, C.Autoincrementante,C.CampoOggettoBus ");
            sbSql.Append("FROM BUS_LinkCampiTabBaseCampiGestionale A JOIN CampiTabella C on  A.CodTabBase=C.CodTabella AND A.CodCampoTabBase=C.CodCampo ");
            sbSql.Append(" where A.AziendaBusiness=@AziendaBusiness AND A.CodTabBase=@CodTabBase ");

            SqlCommand cmdCampi = new SqlCommand() { CommandText = sbSql.ToString() };

            SqlParameter p = new SqlParameter("@AziendaBusiness", AziendaBusiness);
            p.SqlDbType = System.Data.SqlDbType.VarChar;
            cmdCampi.Parameters.Add(p);

            p = new SqlParameter("@CodTabBase", Codice);
            p.SqlDbType = System.Data.SqlDbType.Int;
            cmdCampi.Parameters.Add(p);

            System.Data.DataTable dtCampi = TnetSql.ExecuteReader(cmdCampi);

            // A null result and an empty result are treated the same way: with no mapped fields
            // the method returns false.
            if (dtCampi == null)
            {
                bAllineamentoNonEffettuabileCampi = true;
                return false;
            }

            if (dtCampi.Rows.Count == 0)
            {
                bAllineamentoNonEffettuabileCampi = true;
                return false;
            }

            // tava dato se non c'è il campo chiave allora hai tmq un problema
            string ff = "ChiavePrimaria = 'S'";
            // The filter string ff selects the mapped primary-key rows. It is reused at each later
            // lookup of the key column until the field loop overwrites it.
            DataRow[] foundRowsPrimaryKey = dtCampi.Select(ff);

            // At least one mapped field must be a primary key. When several are, each later use
            // takes only the first match.
            if (foundRowsPrimaryKey.GetLength(0) == 0)
            {
                bAllineamentoNonEffettuabileNoChiave = true;
                return false;
            }

            List<SqlParameter> lstParamWhere = new List<SqlParameter>();

            //devo fare la select sulla tabella gestionale
            string[] allArrayAlias = dtCampi.AsEnumerable().Select(r => r.Field<string>("CampoTabellaGestionale")).ToArray();

            // The select list is the external column names in dtCampi order. For columns COD and
            // DES and Generale "N", the finished list reads "SELECT COD,DES, @CodiceDittaBF, 'S'".
            // The two trailing columns have no name, and the insert loop reads columns only by
            // mapped name.
            string sql = "SELECT " + String.Join(",", allArrayAlias);
            if (Generale == "N")
            {
                sql += ", @CodiceDittaBF";
                // A null CodiceDittaBF is sent as an empty string.
                SqlParameter pDittaBF = new SqlParameter("@CodiceDittaBF", CodiceDittaBF ?? string.Empty);
                pDittaBF.SqlDbType = System.Data.SqlDbType.VarChar;
                lstParamWhere.Add(pDittaBF);
            }
            sql += ", 'S'";
            // The external table name comes from the link row and is wrapped in brackets.
            string fromCl = " From [" + linkTab.TabellaGestionale + "] ";

            string whereCl = "";
            // FiltroWhere is inserted as SQL text inside parentheses, so any OR it contains stays
            // grouped when later conditions are joined with AND.
            if (linkTab.FiltroWhere.Trim() != string.Empty)
                whereCl = " Where (" + linkTab.FiltroWhere + ")";

            //Se CampoCodiceDittaGestionale<>'' allora vado prendere dalla descrCampoTabellaGestionale sulla tabella Tabelle_Ditte,
            //con id al par DittaBed
            BUS_Ditte ditta = BUS_Ditte.GetByDittaBed(CodiceDittaBF);
            // When the link names a company column on the external side, the rows are limited to
            // the DittaBusiness of the BUS_Ditte record found for CodiceDittaBF.
            if (linkTab.CampoCodiceDittaGestionale != string.Empty)
            {
                // The first condition opens the WHERE clause and each later one is joined with
                // AND. The same pattern repeats for the key filter.
                if (whereCl == "")
                    whereCl += " Where ";
                else
                    whereCl += " AND ";

                whereCl += linkTab.CampoCodiceDittaGestionale + "=@CampoCodiceDittaGestionale";
                SqlParameter pDitta = new SqlParameter("@CampoCodiceDittaGestionale", ditta.DittaBusiness);
                pDitta.SqlDbType = System.Data.SqlDbType.VarChar;
                lstParamWhere.Add(pDitta);
            }

            //se ValoreFiltroChiave<>'' allora aggiungo la condizione su campo  chiave
            if (ValoreFiltroChiave.Trim() != string.Empty)
            {
                if (whereCl == "")
                    whereCl += " Where ";
                else
                    whereCl += " AND ";

                // The key condition uses the external column of the first mapped primary-key
                // field. Its SqlDbType comes from that field's Tipo through
                // GetSqlDbTypeFromTipoBF.
                whereCl += dtCampi.Select(ff)[0]["CampoTabellaGestionale"].ToString() + "=@ValoreFiltroChiave";

                SqlParameter pChiave = new SqlParameter("@ValoreFiltroChiave", ValoreFiltroChiave);
                pChiave.SqlDbType = ClsUtilityCompareCampi.GetSqlDbTypeFromTipoBF(dtCampi.Select(ff)[0]["Tipo"].ToString());
                lstParamWhere.Add(pChiave);
            }
            
            // cmdC gathers every parameter used in whereCl. ControlloCampiUnivoci reuses it with
            // its own CommandText, so the uniqueness checks see the same filters. Its CommandText
            // is replaced with the final select further down.
            SqlCommand cmdC = new SqlCommand();
            if (lstParamWhere.Count > 0)
            {
                foreach (SqlParameter sp in lstParamWhere)
                {
                    cmdC.Parameters.Add(sp);
                }
            }
            

            //controllo se ci sono campi univoci su  tabelle base e non sono mappati
            if (!ControlloCampiUnivoci(AziendaBusiness, whereCl, cmdC, out sErrore, out bAllineamentoNonEffettuabileCampiUnivociNonMappati, out bAllineamentoNonEffettuabileCampiUnivociNoContieneDatiUnivoci, out descrCampoTabellaGestionale, out descrTabellaGestionale))
            {
                // Returns before anything is deleted, so a failed uniqueness check leaves the base
                // table unchanged. The flags and names set by ControlloCampiUnivoci are passed
                // back as they are.
                return false;
            }


            // se il valore della chiave e' diverso da zero allora aggiungi anche la condizione sulla select sulla tabelle base
            if (ValoreFiltroChiave.Trim() != string.Empty)
            {

                // Adds an equality filter on the key field's base name to the caller's lstFiltri
                // list, which is changed in place. The next step then deletes only the base rows
                // for that key instead of every row that matches the caller's filters.
                ClsFiltroGenerico f = new ClsFiltroGenerico();
                f.Operatore = "=";
                f.Valore = ValoreFiltroChiave;
                f.Tipo = Tipo.GetTipoGenericByLettera(dtCampi.Select(ff)[0]["Tipo"].ToString());
                f.NomeFiltro = dtCampi.Select(ff)[0]["Nome"].ToString();
                lstFiltri.Add(f);
            }


            //cancellazione dati su tabella base
            EntityDinamica.DeleteTabDinamicaTabBase(Codice.Value, lstFiltri);

            //effettuo la select
            sql = sql + fromCl + whereCl;

            // The base rows matching lstFiltri have already been deleted when this select runs. A
            // null result below inserts nothing and still returns true.
            cmdC.CommandText = sql;

            // Runs through ExecuteReaderBus with AziendaBusiness, while the mapping queries above
            // use TnetSql.ExecuteReader.
            System.Data.DataTable dt = TnetSql.ExecuteReaderBus(cmdC, AziendaBusiness);
            // Loads every field of the base table, mapped or not, so each inserted row carries a
            // value for every field.
            Lanveren.Model.DB.CampiTabella_Collection collCampiTab = CampiTabella.GetByCodice(Codice.Value);

            if (dt != null)
            {
                //carico tutti i dati nella la tabella base legata da qui
                foreach (DataRow dr in dt.Rows)
                {
                    // One value list is built per external row and inserted before the next row is
                    // read.
                    List<ClsValoriCorpoTabellaBase> LstRecordValoriTabella = new List<ClsValoriCorpoTabellaBase>();

                    //Creo la Lista dei Campi/Valori della tabella 'di base', partendo da quelli dichiarati sul DB BF
                    foreach (Lanveren.Model.DB.CampiTabella ct in collCampiTab)
                    {
                        ClsValoriCorpoTabellaBase recValoreCampi = new ClsValoriCorpoTabellaBase();

                        #region add default value
                        // Each field starts from its ValDefault. The steps below may replace this
                        // with the external value and then with the fixed overrides.
                        recValoreCampi.Valore = ct.ValDefault; 


                        #endregion

                        #region add db value
                        string CampoGestionale = string.Empty;

                        // ff now filters on this field's code, for example "CodCampoTabBase=7". It
                        // no longer holds the primary-key filter.
                        ff = "CodCampoTabBase=" + ct.CodCampo.Value.ToString();
                        DataRow[] foundRows;
                        foundRows = dtCampi.Select(ff);

                        if (foundRows.GetLength(0) > 0)
                            CampoGestionale = foundRows[0]["CampoTabellaGestionale"].ToString();

                        // A field stays at its default when it is unmapped or when its mapped
                        // column is absent from the result. A DBNull value becomes an empty string
                        // through ToString.
                        if (CampoGestionale != string.Empty && dt.Columns.Contains(CampoGestionale))
                            recValoreCampi.Valore = dr[CampoGestionale].ToString();

                        // A field named Importato is set to "S" even when a mapped external value
                        // was read for it.
                        if (ct.Nome.Equals("Importato"))
                            recValoreCampi.Valore = "S";

                        // For tables with Generale "N", the CodiceDitta field gets CodiceDittaBF
                        // whatever the external row holds.
                        if (ct.Nome.Equals("CodiceDitta") && Generale == "N")
                            recValoreCampi.Valore = CodiceDittaBF;
                        #endregion

                        recValoreCampi.RecordCampiTabella = ct;
                        LstRecordValoriTabella.Add(recValoreCampi);
                    }

                  //  Insert nella tabella base dei campi così configurati, mi servirà successivamente per effettuare la update
                    try
                    {

                        // bTestEsistenza is passed unchanged to InsertTabDinamicaTabelleBase.
                        Lanveren.Model.DB.EntityDinamica.InsertTabDinamicaTabelleBase(Codice.Value, LstRecordValoriTabella, bTestEsistenza);
                    }
                    catch (Exception ex)
                    {
                        // The first failing row ends the method with the exception message
                        // appended to sErrore. Rows already inserted stay in the base table.
                        sErrore += "Attenzione Errore nel caricamento dei dati. Err:" + ex.Message;
                        return false;
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Controllo se ci sono campi univoci su  tabelle base, in questo caso controllo che siano mappati e ci inviamo l'errore
        /// </summary>
        /// <param name="WhereGestionale"></param> contiene la where legata ai link e ai diritti, se presenti         
        /// <param name="sErrore"></param>
        /// <returns></returns>
        private bool ControlloCampiUnivoci(string AziendaBusiness, string WhereGestionale,SqlCommand cmdC, out string sErrore, out bool bAllineamentoNonEffettuabileCampiUnivociNonMappati, out bool bAllineamentoNonEffettuabileCampiUnivociNoContieneDatiUnivoci, out string descrCampoTabellaGestionale, out string descrTabellaGestionale)
        {
            // Out values are cleared first, so a true return always leaves both flags false and
            // both names null.
            bAllineamentoNonEffettuabileCampiUnivociNonMappati = false;
            bAllineamentoNonEffettuabileCampiUnivociNoContieneDatiUnivoci = false;
            descrCampoTabellaGestionale = null;
            descrTabellaGestionale = null;
            sErrore = string.Empty;
            // se ci sono campi univori e non sono mappati, ti invio un errore
            string sqlUnivoci = "SELECT C.Nome FROM CampiTabella C LEFT JOIN BUS_LinkCampiTabBaseCampiGestionale A "
                                        + "ON A.CodTabBase=C.CodTabella AND A.CodCampoTabBase=C.CodCampo "
                                        + "AND A.AziendaBusiness=@AziendaBusiness "
                                        + "WHERE C.CodTabella=@CodTabBase AND C.Univoco='S' "
                                        + " AND C.Visibile='S' AND C.Autoincrementante='N' AND A.CodTabBase IS NULL ";
            // The LEFT JOIN keeps every unique, visible, non-autoincrement field of this table.
            // The AziendaBusiness condition sits in ON rather than WHERE, so fields mapped only
            // for other companies still come back with a NULL A.CodTabBase and count as unmapped
            // here.
            SqlCommand cmdUnivoci = new SqlCommand();
            cmdUnivoci.CommandText = sqlUnivoci;

            SqlParameter p = new SqlParameter("@AziendaBusiness", AziendaBusiness);
            p.SqlDbType = System.Data.SqlDbType.VarChar;
            cmdUnivoci.Parameters.Add(p);

            p = new SqlParameter("@CodTabBase", Codice);
            p.SqlDbType = System.Data.SqlDbType.Int;
            cmdUnivoci.Parameters.Add(p);

            System.Data.DataTable dtUnivoci = TnetSql.ExecuteReader(cmdUnivoci);

            // A single unmapped unique field is enough to stop the alignment.
            if(dtUnivoci != null && dtUnivoci.Rows.Count>0)
            {
                bAllineamentoNonEffettuabileCampiUnivociNonMappati = true;
                return false;
            }

            //se mappati,  controlli se il gruppo di campi non contiene dati univoci sul gestionale
            sqlUnivoci = "SELECT T.Nome, AT.TabellaGestionale, A.CampoTabellaGestionale FROM BUS_LinkCampiTabBaseCampiGestionale A JOIN "
                            + "CampiTabella T ON A.CodTabBase=T.CodTabella AND A.CodCampoTabBase=T.CodCampo "
                            + "JOIN BUS_LinkTabBaseTabGestionale AT ON A.AziendaBusiness=AT.AziendaBusiness AND A.CodTabBase=AT.CodTabBase "
                            + "WHERE A.AziendaBusiness=@AziendaBusiness AND A.CodTabBase=@CodTabBase AND T.Univoco='S' "
                            + " AND T.Visibile='S' AND T.Autoincrementante='N'";

            // Reuses cmdUnivoci together with its @AziendaBusiness and @CodTabBase parameters, and
            // lists each mapped unique field with its external table and column.
            cmdUnivoci.CommandText = sqlUnivoci;

            System.Data.DataTable dtUnivoci2 = TnetSql.ExecuteReader(cmdUnivoci);

            if (dtUnivoci2 != null)
            {
                // Each mapped unique field is checked in turn. A null result, or one with
                // duplicate values, stops at that field and reports its source field and table names.
                foreach (DataRow r in dtUnivoci2.Rows)
                {
                    //ho mappato sul campo CampoTabellaGestionale della tabella TabellaGestionale mappata
                    sqlUnivoci = @"SELECT COUNT([" + r["CampoTabellaGestionale"]?.ToString() + "]) FROM [" + r["TabellaGestionale"]?.ToString() + "]" +
                        WhereGestionale +
                        " GROUP BY [" + r["CampoTabellaGestionale"]?.ToString() + "] HAVING COUNT(*) > 1";
                    // GROUP BY with HAVING COUNT(*) > 1 returns one row per repeated value under
                    // the same WHERE text and cmdC parameters as the final select. Values A, B, A
                    // give one row, for A. GROUP BY puts every NULL in one group and COUNT(*)
                    // counts them, so two NULLs also produce a row.
                    cmdC.CommandText = sqlUnivoci;
                    dtUnivoci = TnetSql.ExecuteReaderBus(cmdC, AziendaBusiness);

                    if(dtUnivoci == null)
                    {
                        descrCampoTabellaGestionale = r["CampoTabellaGestionale"].ToString();
                        descrTabellaGestionale = r["TabellaGestionale"].ToString();
                        bAllineamentoNonEffettuabileCampiUnivociNoContieneDatiUnivoci = true;
                        return false;
                    }

                    if(dtUnivoci.Rows.Count > 0)
                    {
                        descrCampoTabellaGestionale = r["CampoTabellaGestionale"].ToString();
                        descrTabellaGestionale = r["TabellaGestionale"].ToString();
                        bAllineamentoNonEffettuabileCampiUnivociNoContieneDatiUnivoci = true;
                        return false;
                    }
                }
            }

            // Also reached when the second query returns null, in which case no field is checked
            // for repeated values.
            return true;
        }

        #region GetTabelleByCodici(List<object> tabelle)
        /// <summary>
        /// Restituisce un oggetto Tabelle_Collection che contiene tutti gli oggetti della tabella Tabelle, limitando l'estrapolazione allo stesso codici Multitabella contenuti nella lista in ingresso
        /// </summary>
        public static Tabelle_Collection GetTabelleByCodici(List<object> tabelle)
        {
            Tabelle_Query query=new Tabelle_Query();
            // The codes are passed as an IN condition on Codice. A null list throws at ToArray.
            query.AddWhereIn("Codice", tabelle.ToArray());
            
            return query.GetCollection();
        } 
        #endregion

        #region GetTabelleNonLegateACategoria
        /// <summary>
        /// Restituisce i records delle tabelle di base che non hanno associazioni con la categoria passata come parametro
        /// </summary>
        /// <param name="par_CodiceCategoria">codice della multitabella</param>
        /// <returns></returns>
        public static System.Data.DataTable GetTabelleNonLegateACategoria(int par_CodiceCategoria)
        {
            SqlCommand cmd = new SqlCommand();
            // The RIGHT JOIN keeps every Tabelle row. The category is matched in ON, so links to
            // other categories do not count, and IS NULL keeps only tables with no link to the
            // given category. A table linked to categories 10 and 11 is left out for 10 and
            // returned for 12.
            cmd.CommandText = @"
SELECT T.Codice, T.Descrizione
FROM MultiFile_CategoriaTabBase M RIGHT JOIN Tabelle T 
    ON M.CodiceTabBase=T.Codice AND M.CodiceCategoria=@CodiceCategoria
WHERE M.CodiceTabBase IS NULL";
            System.Data.SqlClient.SqlParameter parTipo = new SqlParameter("CodiceCategoria", System.Data.SqlDbType.Int);
            parTipo.Value = par_CodiceCategoria;
            cmd.Parameters.Add(parTipo);

            return TnetSql.ExecuteReader(cmd);
        }



        #endregion

        #endregion
        #region Properties

        public int? Codice
        {
            get { return _Codice; }
            set { _Codice = value;}
        }

        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value;}
        }

        public string CaricamentoAutomaticoDatiInCategorie
        {
            get { return _CaricamentoAutomaticoDatiInCategorie; }
            set { _CaricamentoAutomaticoDatiInCategorie = value;}
        }

        public string Generale
        {
            get { return _Generale; }
            set { _Generale = value;}
        }

        public string Schedulazione
        {
            get { return _Schedulazione; }
            set { _Schedulazione = value;}
        }

        public string CodiceOggettoBus
        {
            get { return _CodiceOggettoBus; }
            set { _CodiceOggettoBus = value;}
        }

        public string IdentificativoAssociazioneMultipla
        {
            get { return _IdentificativoAssociazioneMultipla; }
            set { _IdentificativoAssociazioneMultipla = value;}
        }

      	
	    /// <summary>
	    /// A null Codice reaches Convert.ToInt32 as a null object and gives 0. Otherwise the stored
	    /// value is returned.
	    /// </summary>
	    public int NN_Codice 
	    { 
		    get 
		    {
                try
                {
                    return Convert.ToInt32(_Codice);
                }
                catch
                {
                    return 0;
                }
            } 
	    }

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        #endregion
        #region Costruttori
        /// <summary>
        /// Descrizione and CodiceOggettoBus start as empty strings and Generale and Schedulazione
        /// as "N". Codice and IdentificativoAssociazioneMultipla stay null.
        /// </summary>
        public Tabelle()
        {
            _IsNew = true;
            //valori di default (nel caso DataBase o Builder non ne abbiano specificati)

            _Descrizione = "";

            _CaricamentoAutomaticoDatiInCategorie = "S";

            _Generale = "N";

            _Schedulazione = "N";

            _CodiceOggettoBus = "";

        }
        #endregion
        #region FromReader
        /// <summary>
        /// Crea un oggetto a partire dalla riga corrente del datareader.
        /// </summary>
        /// NOTA: funzione che non effettua controlli su la posizione corrente di rd.
        private static Tabelle GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
        {

            // Because the entity starts from constructor defaults, a DBNull column keeps its
            // default rather than becoming null: a NULL Generale is read as "N". The reader must
            // expose all seven columns by name.
            Tabelle entity = new Tabelle();

            if (rd["Codice"] != System.DBNull.Value)
            {
                entity.Codice = Convert.ToInt32((rd["Codice"]));
            }

                        
            if (rd["Descrizione"] != System.DBNull.Value)
            {
                entity.Descrizione = Convert.ToString(rd["Descrizione"]);
            }

                        
            if (rd["CaricamentoAutomaticoDatiInCategorie"] != System.DBNull.Value)
            {
                entity.CaricamentoAutomaticoDatiInCategorie = Convert.ToString(rd["CaricamentoAutomaticoDatiInCategorie"]);
            }

                        
            if (rd["Generale"] != System.DBNull.Value)
            {
                entity.Generale = Convert.ToString(rd["Generale"]);
            }

                        
            if (rd["Schedulazione"] != System.DBNull.Value)
            {
                entity.Schedulazione = Convert.ToString(rd["Schedulazione"]);
            }

                        
            if (rd["CodiceOggettoBus"] != System.DBNull.Value)
            {
                entity.CodiceOggettoBus = Convert.ToString(rd["CodiceOggettoBus"]);
            }

                        
            if (rd["IdentificativoAssociazioneMultipla"] != System.DBNull.Value)
            {
                entity.IdentificativoAssociazioneMultipla = Convert.ToString(rd["IdentificativoAssociazioneMultipla"]);
            }

           
            // Marks the entity as loaded, so a later Save issues an UPDATE.
            entity.IsNew = false;

            return entity;
        }
        #endregion
        #region Metodi che restituiscono oggetto/i/DataTable
        /// <summary>
        /// Carica un elenco delle entries riempendo un oggetto della collection corretta
        /// </summary>
        public static Tabelle_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM Tabelle "));
        }

        /// <summary>
        /// Carica un elenco delle entries riempendo un oggetto della collection corretta
        /// </summary>
        public static Tabelle_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ColsOrder is checked against the column whitelist before it is concatenated into the
            // SQL text.
            return GetByDataReader(new SqlCommand("SELECT * FROM Tabelle ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Verifica che l'ordinamento sia composto solo da colonne della tabella Tabelle, eventualmente seguite da ASC o DESC.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // The allowed names are the seven Columns constants, compared case-insensitively.
            string[] colonne = { Columns.Codice, Columns.Descrizione, Columns.CaricamentoAutomaticoDatiInCategorie, Columns.Generale, Columns.Schedulazione, Columns.CodiceOggettoBus, Columns.IdentificativoAssociazioneMultipla };

            // A null, empty or all-whitespace ordering throws instead of producing a bare ORDER
            // BY.
            if (string.IsNullOrWhiteSpace(ColsOrder))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");

            // Each comma-separated part must be a column name followed by at most one direction. A
            // trailing comma yields an empty part with zero tokens, and "Codice DESC X" has three
            // tokens; both throw.
            foreach (string parte in ColsOrder.Split(','))
            {
                string[] tokens = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                if (tokens.Length == 0 || tokens.Length > 2)
                    throw new ArgumentException("Ordinamento non valido", "ColsOrder");

                string colonna = tokens[0];
                // Brackets are removed only around a non-empty name, so "[Descrizione]" passes as
                // Descrizione while "[]" stays as it is and fails the lookup.
                if (colonna.StartsWith("[") && colonna.EndsWith("]") && colonna.Length > 2)
                    colonna = colonna.Substring(1, colonna.Length - 2);

                if (!colonne.Contains(colonna, StringComparer.OrdinalIgnoreCase))
                    throw new ArgumentException("Ordinamento non valido", "ColsOrder");

                // The optional second token must be ASC or DESC in any letter case. "descrizione
                // desc, Codice" passes.
                if (tokens.Length == 2
                    && !tokens[1].Equals("ASC", StringComparison.OrdinalIgnoreCase)
                    && !tokens[1].Equals("DESC", StringComparison.OrdinalIgnoreCase))
                    throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            }

            // Returns the input exactly as given, brackets and spacing included. Only its content
            // has been checked.
            return ColsOrder;
        }
        
        /// <summary>
        /// Carica tutte le entries della tabella Tabelle riempendo un DataTable.
        /// </summary>
        /// <returns>DataTable popolato (non tipizzato)</returns>
        public static System.Data.DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM Tabelle");
        }

        /// <summary>
        /// Carica tutte le entries della tabella Tabelle riempendo un DataTable.
        /// </summary>
        /// <returns>DataTable popolato (non tipizzato)</returns>
        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            // Same ordering check as the collection variant, but the result is an untyped
            // DataTable.
            return TnetSql.ExecuteReader("SELECT * FROM Tabelle ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Carica i record della tabella Tabelle restituiti dal comando in un oggetto Tabelle_Collection.
        /// </summary>
        public static Tabelle_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
        {

            // Each call opens its own connection from TnetSql.ConnectionString and closes and
            // disposes it in finally. Any exception is rethrown as a plain Exception with the same
            // message and the original kept as the inner exception.
            Tabelle_Collection result = new Tabelle_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = cn;

            cn.Open();

            bool firstrow = true;

            try
            {
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    // TotaleRighePerPaginazione is set to 0 only when at least one row is read. An
                    // empty result leaves it at whatever the collection starts with.
                    if (firstrow)
                    {
                        firstrow = false;
                        try
                        {
                            result.TotaleRighePerPaginazione = 0;
                        }
                        catch { }
                    }
                    result.Add(GetByReaderRow(rd));
                }

            }
            catch (SqlException se)
            {
                throw new Exception(se.Message, se);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                if (rd != null && !rd.IsClosed) rd.Close();
                cn.Close();
                cn.Dispose();
            }

            return result;
        }

        #endregion
        #region GetByPK

        /// <summary>
        /// Select a record from the Tabelle table.
        /// <param name="par_Codice">value for Codice field</param>
        /// </summary>
        public static Tabelle GetByPk(object par_Codice)
        {

            // Returns the first match, or null when no row has this Codice.
            Tabelle_Query Query=new Tabelle_Query();

            Query.AddWhereUguale("Codice", par_Codice);
            
            Tabelle_Collection tmpColl = Query.GetCollection();

            if (tmpColl.Count > 0)
                return tmpColl[0];
            else
                return null;
        }
        #endregion

        #region AddAllParameter
        /// <summary>
        /// Costruisce l'oggetto SqlCommand aggiungendovi tutti i parametri corrispondenti ai valori delle proprietà della classe.
        /// </summary>
        private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
        {

            SqlParameter par;

            // Each of the seven values becomes a parameter, with null sent as DBNull. Codice is
            // typed Int and the strings NVarChar. Insert and Update both rely on these exact
            // parameter names.
            par = new SqlParameter("@Codice",  (object)_Codice ?? System.DBNull.Value);

            par.SqlDbType = System.Data.SqlDbType.Int;

            cmd.Parameters.Add(par);

                        
            par = new SqlParameter("@Descrizione",  (object)_Descrizione ?? System.DBNull.Value);

            par.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(par);

                        
            par = new SqlParameter("@CaricamentoAutomaticoDatiInCategorie",  (object)_CaricamentoAutomaticoDatiInCategorie ?? System.DBNull.Value);

            par.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(par);

                        
            par = new SqlParameter("@Generale",  (object)_Generale ?? System.DBNull.Value);

            par.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(par);

                        
            par = new SqlParameter("@Schedulazione",  (object)_Schedulazione ?? System.DBNull.Value);

            par.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(par);

                        
            par = new SqlParameter("@CodiceOggettoBus",  (object)_CodiceOggettoBus ?? System.DBNull.Value);

            par.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(par);

                        
            par = new SqlParameter("@IdentificativoAssociazioneMultipla",  (object)_IdentificativoAssociazioneMultipla ?? System.DBNull.Value);

            par.SqlDbType = System.Data.SqlDbType.NVarChar;

            cmd.Parameters.Add(par);

        }
        #endregion
        #region Insert, Update, Delete

        #region Insert
        public System.Data.SqlClient.SqlCommand GetInsertCommand()
        {
            // Verifica throws on an overlong field, so no command is built for invalid data.
            Verifica();
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

            AddParameters(cmd);

            // Codice is written from the entity rather than generated by the insert, so it must be
            // set before saving. GetProgressivo gives the next value above the current maximum.
            cmd.CommandText = "INSERT INTO Tabelle(Codice, Descrizione, CaricamentoAutomaticoDatiInCategorie, Generale, Schedulazione, CodiceOggettoBus, IdentificativoAssociazioneMultipla) VALUES (@Codice, @Descrizione, @CaricamentoAutomaticoDatiInCategorie, @Generale, @Schedulazione, @CodiceOggettoBus, @IdentificativoAssociazioneMultipla)";

            return cmd;
        }

        public int Insert()
        {
            // Does not reset IsNew, so a second Save on the same object runs another INSERT.
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }
        #endregion

        #region Update

        public System.Data.SqlClient.SqlCommand GetUpdateCommand()
        {
            Verifica();
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

            AddParameters(cmd);

            // Codice is used only in the WHERE clause, so an update cannot change the key. A
            // Codice matching no row updates nothing.
            cmd.CommandText = "UPDATE Tabelle SET Descrizione = @Descrizione,CaricamentoAutomaticoDatiInCategorie = @CaricamentoAutomaticoDatiInCategorie,Generale = @Generale,Schedulazione = @Schedulazione,CodiceOggettoBus = @CodiceOggettoBus,IdentificativoAssociazioneMultipla = @IdentificativoAssociazioneMultipla WHERE Codice = @Codice";

            return cmd;
        }



        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }
        #endregion

        #region Delete
        /// <summary>
        /// Deletes by Codice alone, without calling Verifica. A null Codice is sent as DBNull.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();

            SqlParameter par;
            par = new SqlParameter("@Codice",  (object)_Codice ?? System.DBNull.Value);
            par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par);

            cmd.CommandText = "DELETE Tabelle WHERE Codice = @Codice";

            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        #endregion

        #region Save
        public void Save()
        {
            if (this.IsNew)
            {
                this.Insert();
            }
            else
            {
                this.Update();
            }
        }

        /// <summary>
        /// Chooses the same command as Save would run, but returns it without executing it.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetSaveCommand()
        {
            if (this.IsNew)
            {
                return this.GetInsertCommand();
            }
            else
            {
                return this.GetUpdateCommand();
            }
        }

        #endregion
        #endregion

        #region Verifiche max lenght campi stringa

        /// <summary>
        /// Null or empty strings are skipped. Otherwise the first field over its limit throws:
        /// Descrizione 100, the three flag fields 1 each, CodiceOggettoBus 16,
        /// IdentificativoAssociazioneMultipla 500. A 101-character Descrizione fails here.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 100)
            {
                throw new Exception("Campo Descrizione: la lunghezza eccede i 100 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_CaricamentoAutomaticoDatiInCategorie) && _CaricamentoAutomaticoDatiInCategorie.Length > 1)
            {
                throw new Exception("Campo CaricamentoAutomaticoDatiInCategorie: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_Generale) && _Generale.Length > 1)
            {
                throw new Exception("Campo Generale: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_Schedulazione) && _Schedulazione.Length > 1)
            {
                throw new Exception("Campo Schedulazione: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_CodiceOggettoBus) && _CodiceOggettoBus.Length > 16)
            {
                throw new Exception("Campo CodiceOggettoBus: la lunghezza eccede i 16 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_IdentificativoAssociazioneMultipla) && _IdentificativoAssociazioneMultipla.Length > 500)
            {
                throw new Exception("Campo IdentificativoAssociazioneMultipla: la lunghezza eccede i 500 caratteri consentiti");
            }
        }

        /// <summary>
        /// Returns the same limits that Verifica enforces, so the two must change together. Names
        /// are compared case-sensitively, and Codice or any unknown name gives -1.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "Descrizione")
                return 100;
            if (campo == "CaricamentoAutomaticoDatiInCategorie")
                return 1;
            if (campo == "Generale")
                return 1;
            if (campo == "Schedulazione")
                return 1;
            if (campo == "CodiceOggettoBus")
                return 16;
            if (campo == "IdentificativoAssociazioneMultipla")
                return 500;

            return -1;
        }

        #endregion
    }//End of class
}//End of namespace
