/*
 * Builds document metadata in two steps. It first reads which fields of a category table map to a
 * document type, then queries that category's table for one record. GetXmlIndiciRicera and
 * GetMetadatiDocumento both look up the field mapping first; if it is empty, they follow the
 * FE_Consolle notification trail from the given category and record to a parent record and retry
 * with the parent's category. GetXmlIndiciRicera returns the values as an XML fragment and, when
 * it followed the trail, adds notification details; GetMetadatiDocumento returns them as a
 * DataTable. EseguiSpFascicolazioneAutom runs a stored procedure only if it exists in the company
 * database, and RicercaEstesaWcf assembles a filtered, visibility-restricted search over a
 * category table.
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
        /// Recupera in formato XML gli attributi degli indici di ricerca del documento
        /// </summary>
        public static bool GetXmlIndiciRicera(string CodTipoDocumento, string codDitta, string CodCategoriaDoc, string idDoc, ref string strXml, ref string Errore)
        {
            // Set only when the mapping lookup is empty and a notification trail row is found; it
            // then adds notification columns, joins and filters to the final query. Errors are
            // appended to Errore, so text already in it is kept, and strXml is left untouched on
            // any failure. The method has no try/catch of its own.
            bool trovataNotifica = false;

            // These start as the caller's category and record, and the trail fallback may replace
            // both with the parent record's values. CodCategoriaDoc and idDoc keep the originals
            // for the notification filter.
            string codCategoria = CodCategoriaDoc;
            string idCampoPadre = idDoc;

            // Lists the category's fields linked to the document type: position, Tipo, the XML tag
            // name taken from AttributoConservazione, and the column name, in position order.
            // Several rows may share one TagXml, which the grouping loop merges into one value.
            string sql_CampiIndice = @" SELECT StrutturaProspettive.posizione ,StrutturaProspettive.Tipo, AttributoConservazione as TagXml, StrutturaProspettive.Nome AS NomeCampo " +
                                   "  FROM " +
                                         "    AS_TipiDocumento_Corpo INNER JOIN " +
                                   "  AS_CampiCategorie " +
                                   "         ON AS_TipiDocumento_Corpo.CodCampo = AS_CampiCategorie.CodCampoTipoDocumento " +
                                   "  INNER JOIN  StrutturaProspettive " +
                                   "        ON AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda AND AS_CampiCategorie.CodCampoCategoria = StrutturaProspettive.NumCampo " +
                                   "INNER JOIN " +
                                         "   AS_Categorie " +
                                         "        ON AS_CampiCategorie.CodCategoria = AS_Categorie.CodCategoria AND AS_TipiDocumento_Corpo.CodTipoDocumento = AS_Categorie.CodTipoDocumento " +
                                   " WHERE " +
                                         "       (AS_CampiCategorie.CodCategoria = @CodCategoria) AND (AS_TipiDocumento_Corpo.CodTipoDocumento = @CodTipoDocumento) order by StrutturaProspettive.posizione ";

            // Resolves the category header; its Descrizione names the table that holds the
            // category's records.
            TestataProspettiva inst = TestataProspettiva.GetByPk(codCategoria);
            if (inst == null)
            {
                Errore += "Categoria non trovata. Codice categoria: '" + codCategoria + "'";
                return false;
            }
            // Bracketed table name built from the prefix and Descrizione; the leading spaces keep
            // it apart from the keywords it is appended to.
            string nomeTabellaPadre = "   [" + ClsStrutture.Prefisso.P_.ToString() + inst.Descrizione + "]";


            SqlCommand cmd1 = new SqlCommand();
            cmd1.CommandText = sql_CampiIndice;

            // Category and document type are passed as strings into Int parameters, so they must
            // hold integer text for the command to run.
            SqlParameter paramCodCategoria = new SqlParameter("@CodCategoria", codCategoria);
            paramCodCategoria.SqlDbType = SqlDbType.Int;
            cmd1.Parameters.Add(paramCodCategoria);

            SqlParameter paramtipoDoc = new SqlParameter("@CodTipoDocumento", CodTipoDocumento);
            paramtipoDoc.SqlDbType = SqlDbType.Int;
            cmd1.Parameters.Add(paramtipoDoc);

            DataTable dtIndici = TnetSql.ExecuteReader(cmd1);
            // No field mapping for this category, so look for a notification whose category and
            // record match the input and take its parent record from FE_Consolle.
            if (dtIndici == null || dtIndici.Rows.Count == 0)
            {
                string fe_sql_cerca_trail = "" +
                " SELECT FE_Consolle.CodiceCategoria as CodiceCategoria, FE_Consolle.ChiaveRecordCategoria as ChiaveRecordCategoria " +
                " FROM            FE_Consolle_Notifiche INNER JOIN " +
                "                         FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record " +
                " WHERE        (FE_Consolle_Notifiche.CodiceCategoria = @CodiceCategoria) " +
                " AND        (FE_Consolle_Notifiche.ChiaveRecordCategoria = @ChiaveRecordCategoria)";
                SqlCommand cmdfe_sql_cerca_trail = new SqlCommand()
                {
                    CommandText = fe_sql_cerca_trail
                };
                SqlParameter fe_param_CodiceCategoria = new SqlParameter("@CodiceCategoria", CodCategoriaDoc);
                fe_param_CodiceCategoria.SqlDbType = SqlDbType.Int;
                cmdfe_sql_cerca_trail.Parameters.Add(fe_param_CodiceCategoria);

                SqlParameter fe_param_ChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria", idDoc);
                fe_param_ChiaveRecordCategoria.SqlDbType = SqlDbType.Int;
                cmdfe_sql_cerca_trail.Parameters.Add(fe_param_ChiaveRecordCategoria);

                DataTable fe_dtCheck_NotificheTrail = TnetSql.ExecuteReader(cmdfe_sql_cerca_trail);
                if (fe_dtCheck_NotificheTrail != null && fe_dtCheck_NotificheTrail.Rows.Count > 0)
                {
                    //Reset su idcategoria e idprospettiva.
                    codCategoria = fe_dtCheck_NotificheTrail.Rows[0]["CodiceCategoria"].ToString();
                    // Only the first trail row is used; both values come from the parent
                    // FE_Consolle entry.
                    idCampoPadre = fe_dtCheck_NotificheTrail.Rows[0]["ChiaveRecordCategoria"].ToString();
                    // The header and table name must be recomputed for the parent category,
                    // otherwise the final select would read the notification's own table.
                    inst = TestataProspettiva.GetByPk(codCategoria);
                    if (inst == null)
                    {
                        Errore += "Categoria non trovata. Codice categoria: '" + codCategoria + "'";
                        return false;
                    }
                    nomeTabellaPadre = "   [" + ClsStrutture.Prefisso.P_.ToString() + inst.Descrizione + "]";


                    trovataNotifica = true;
                }
                

                // Retries the mapping with the current category, which is the parent's when a
                // trail row was found, reusing the same command and document type; a second empty
                // result means failure.
                cmd1.Parameters["@CodCategoria"].Value = codCategoria;
                dtIndici = TnetSql.ExecuteReader(cmd1);
                if (dtIndici == null || dtIndici.Rows.Count == 0)
                {
                    Errore += "Nessuna associazione categoria tipo documento trovata. Categoria: '" + inst.Descrizione + "' codice tipo documento: '" + CodTipoDocumento + "'";
                    return false;
                }
            }
            // An outer select wraps an inner select that ends in FOR XML PATH(''), TYPE, so the
            // result is a single xml cell.
            string strSel = "select u.concat from (select ";

            bool First = true;
            // recupero i campi che prendono valori da più campi della sotto categoria
            DataTable dtTemp = new DataTable();

            // dtTemp holds one row per distinct TagXml, in first-seen order, with the SQL
            // expression that produces that tag's value.
            DataColumn dc = new DataColumn();
            dc.DataType = System.Type.GetType("System.String");
            dc.ColumnName = "TagXml";
            dtTemp.Columns.Add(dc);

            DataColumn dc1 = new DataColumn();
            dc1.DataType = System.Type.GetType("System.String");
            dc1.ColumnName = "NomeCampo";
            dtTemp.Columns.Add(dc1);

            foreach (DataRow dr in dtIndici.Rows)
            {
                // Skips tags already added, so only the first row of each tag builds the entry.
                if(dtTemp.AsEnumerable().Where(x => x.Field<string>("TagXml") == dr["TagXml"].ToString()).ToList().Count == 0)
                {
                    DataRow trE = dtTemp.NewRow();
                    trE["TagXml"] = dr["TagXml"];

                    List<DataRow> lstV = dtIndici.AsEnumerable().Where(x => x.Field<string>("TagXml") == dr["TagXml"].ToString()).ToList();

                    // A tag fed by one field uses the bracketed column directly.
                    if(lstV.Count == 1)
                    {
                        trE["NomeCampo"] = "[" + dr["NomeCampo"]?.ToString() + "]";
                    }
                    else
                    {
                        // If any field under the tag has Tipo N or V, the parts are joined with a
                        // slash; otherwise they are simply concatenated. Example: tag T over
                        // fields A (Tipo N) and B gives ' CAST( [A] AS VARCHAR(8000)) + '/' +
                        // CAST( [B] AS VARCHAR(8000)) '.
                        List<DataRow> lst = dtIndici.AsEnumerable().Where(x => x.Field<string>("TagXml") == dr["TagXml"].ToString() && (x.Field<string>("Tipo") == "N" || x.Field<string>("Tipo") == "V")).ToList();
                        string va = "+";
                        if (lst != null && lst.Count > 0)
                            va = "+ '/' +";
                        for (int i = 0; i < lstV.Count; i++)
                        {
                            if (i != 0)
                            {
                                trE["NomeCampo"] += va;
                            }

                            // Each part is cast to VARCHAR(8000) so values of any type can be
                            // concatenated as text. The first append goes onto DBNull, whose
                            // string form is empty.
                            trE["NomeCampo"] += " CAST( [" + lstV[i]["NomeCampo"]?.ToString() + "] AS VARCHAR(8000)) ";
                        }
                    }

                    dtTemp.Rows.Add(trE);
                }
            }

            // Emits 'expression as tag' pairs separated by commas; FOR XML PATH('') turns each
            // alias into an element name.
            foreach (DataRow dr in dtTemp.Rows)
            {
                if (First)
                    First = false;
                else
                    strSel += ",";
                strSel +=  dr["NomeCampo"]?.ToString() + " as " + dr["TagXml"]?.ToString();
            }

            // Adds extra columns from the notification. iddocumentopadre joins company, category
            // and record key with underscores: company 01, category 5 and key 120 give 01_5_120.
            // TipoSDI codes 1 to 7 become readable text, and any other value becomes an empty
            // string.
            if (trovataNotifica)
            {
                strSel += ",FE_Consolle.CodiceDitta+'_'+CONVERT(varchar(9), FE_Consolle.CodiceCategoria) +'_'+CONVERT(varchar(9), FE_Consolle.ChiaveRecordCategoria) as iddocumentopadre," +
                         "  FE_Consolle_Notifiche.DataArrivoMail AS datanotifica, " +
                         " " +
                         "   CASE FE_Consolle_Notifiche.TipoSDI " +
                         "     WHEN 1 THEN 'scarto dello SDI' " +
                         "     WHEN 2 THEN 'consegnato a PA' " +
                         "     WHEN 3 THEN 'mancata consegna a PA' " +
                         "     WHEN 4 THEN 'impossibilità di recapito fattura alla PA' " +
                         "     WHEN 5 THEN 'accettazione della PA' " +
                         "     WHEN 6 THEN 'rifiuto della PA' " +
                         "     WHEN 7 THEN 'decorrenza termini entro il quale la PA doveva rispondere' " +
                         "     ELSE '' " +

                         "   END  as tiponotifica, " +
                         " "+
                         "\t FE_Consolle_Notifiche.Id_Notifica AS identificativonotifica" +
                         "\t,isnull( FE_Consolle_Notifiche.MessaggeId,'') as messaggeid " +
                         "  ";
            }
            strSel += " from " + nomeTabellaPadre;

            if (trovataNotifica)
            {

                // Links the category record to its FE_Consolle entry by record key and company,
                // then to the notifications of that entry.
                strSel +=

                    "innER JOIN  FE_Consolle ON " + nomeTabellaPadre + ".IdCampo = FE_Consolle.ChiaveRecordCategoria  AND " + nomeTabellaPadre

                    + ".CodiceDitta = FE_Consolle.CodiceDitta " +
                    "innER JOIN     FE_Consolle_Notifiche ON FE_Consolle.ID_Record = FE_Consolle_Notifiche.ID_Record ";
            }

            // Restricts to the company and record; IdCampo is the parent key when the trail was
            // followed.
            strSel +=

                " where" + nomeTabellaPadre

            + ".CodiceDitta=@CodiceDitta and IdCampo=@IdCampo  ";

            if (trovataNotifica)
            {

                // Narrows the joins to the parent's FE_Consolle entry and to the single
                // notification the caller passed in, so that notification's details appear.
                strSel +=

                " And (FE_Consolle.CodiceCategoria = @FECodiceCategoria)  " +

                " AND FE_Consolle.ChiaveRecordCategoria=@FEChiaveRecordCategoria " +

                " AND FE_Consolle_Notifiche.CodiceCategoria=@FE_NCodiceCategoria " +

                " AND FE_Consolle_Notifiche.ChiaveRecordCategoria=@FE_NChiaveRecordCategoria";

            }
            // PATH('') emits no row wrapper and TYPE returns xml; the derived table names that
            // value concat for the outer select.
            strSel += " FOR XML PATH('') ,TYPE) AS u(concat)";

            SqlCommand cmdsql = new SqlCommand();

            // The FE parameters are added only when the SQL text references them.
            if (trovataNotifica)
            {
                SqlParameter FEparamCodiceCategoria = new SqlParameter("@FECodiceCategoria", codCategoria);
                FEparamCodiceCategoria.SqlDbType = SqlDbType.Int;
                cmdsql.Parameters.Add(FEparamCodiceCategoria);

                SqlParameter FEparamChiaveRecordCategoria = new SqlParameter("@FEChiaveRecordCategoria", idCampoPadre);
                FEparamChiaveRecordCategoria.SqlDbType = SqlDbType.Int;
                cmdsql.Parameters.Add(FEparamChiaveRecordCategoria);

                // The notification filter uses the caller's original category and record, not the
                // parent's.
                SqlParameter FE_NparamCodiceCategoria = new SqlParameter("@FE_NCodiceCategoria", CodCategoriaDoc);
                FE_NparamCodiceCategoria.SqlDbType = SqlDbType.Int;
                cmdsql.Parameters.Add(FE_NparamCodiceCategoria);

                SqlParameter FE_NparamChiaveRecordCategoria = new SqlParameter("@FE_NChiaveRecordCategoria", idDoc);
                FE_NparamChiaveRecordCategoria.SqlDbType = SqlDbType.Int;
                cmdsql.Parameters.Add(FE_NparamChiaveRecordCategoria);
            }

            SqlParameter paramCodiceDitta = new SqlParameter("@CodiceDitta", codDitta);
            paramCodiceDitta.SqlDbType = SqlDbType.NVarChar;
            cmdsql.Parameters.Add(paramCodiceDitta);

            SqlParameter paramIdCampo = new SqlParameter("@IdCampo", idCampoPadre);
            paramIdCampo.SqlDbType = SqlDbType.Int;
            cmdsql.Parameters.Add(paramIdCampo);
            cmdsql.CommandText = strSel;
            DataTable dtDati = TnetSql.ExecuteReader(cmdsql);
            // The first cell holds the whole XML fragment; an empty or null result counts as
            // failure.
            if (dtDati != null && dtDati.Rows.Count > 0)
            {
                strXml = dtDati.Rows[0][0].ToString();
                return true;
            }
            else
            {
                Errore += "Non è stato possibile definire gli attributi degli indici di ricerca. Categoria: '" + codCategoria + "' Documento: '" + idCampoPadre + "'";
                return false;
            }
        }

        /// <summary>
        /// ricupera i metadati documento
        /// </summary>
        public static bool GetMetadatiDocumento(string CodTipoDocumento, string codDitta, string CodCategoriaDoc, string idDoc, ref DataTable dtMetadati, ref string Errore)
        {
            // Unlike GetXmlIndiciRicera, Errore is reset here, and any exception is caught and
            // written into it.
            Errore = null;
            try
            {
                string codCategoria = CodCategoriaDoc;
                string idCampoPadre = idDoc;


                // Same mapping query, but it also returns the bracketed table name from
                // TestataProspettiva. It keeps only fields with a non-empty
                // MetadatoDocumentoInformatico, which becomes the output column name.
                string sql_CampiIndice =
                    @" SELECT '[P_'+TestataProspettiva.Descrizione+']' as nometabella, StrutturaProspettive.Tipo, '['+AS_TipiDocumento_Corpo.MetadatoDocumentoInformatico+']' as MetadatoDocumentoInformatico, " +
                                  "  '['+StrutturaProspettive.Nome+']' AS NomeCampo " +
                                  "  FROM " +
                                        "    AS_TipiDocumento_Corpo INNER JOIN " +
                                  "  AS_CampiCategorie " +
                                  "         ON AS_TipiDocumento_Corpo.CodCampo = AS_CampiCategorie.CodCampoTipoDocumento " +
                                  "  INNER JOIN  StrutturaProspettive " +
                                  "        ON AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda AND AS_CampiCategorie.CodCampoCategoria = StrutturaProspettive.NumCampo " +
                                  "INNER JOIN " +
                                        "   AS_Categorie " +
                                        "        ON AS_CampiCategorie.CodCategoria = AS_Categorie.CodCategoria AND AS_TipiDocumento_Corpo.CodTipoDocumento = AS_Categorie.CodTipoDocumento " +
                                  "  inner join TestataProspettiva on TestataProspettiva.Codice=StrutturaProspettive.CodScheda" +
                                  " WHERE " +
                                        "       (AS_CampiCategorie.CodCategoria = @CodCategoria) AND (AS_TipiDocumento_Corpo.CodTipoDocumento = @CodTipoDocumento) and" +
                                  "  AS_TipiDocumento_Corpo.MetadatoDocumentoInformatico <>''" +
                                  " order by StrutturaProspettive.posizione ";

                SqlCommand cmd1 = new SqlCommand();
                cmd1.CommandText = sql_CampiIndice;

                SqlParameter paramCodCategoria = new SqlParameter("@CodCategoria", codCategoria);
                paramCodCategoria.SqlDbType = SqlDbType.Int;

                cmd1.Parameters.Add(paramCodCategoria);

                SqlParameter paramtipoDoc = new SqlParameter("@CodTipoDocumento", CodTipoDocumento);
                paramtipoDoc.SqlDbType = SqlDbType.Int;

                cmd1.Parameters.Add(paramtipoDoc);

                DataTable dtIndici = TnetSql.ExecuteReader(cmd1);
                // The trail fallback works as in GetXmlIndiciRicera but only swaps category and
                // record key; it adds no notification data and makes no header lookup.
                if (dtIndici == null || dtIndici.Rows.Count == 0)
                {

                    string fe_sql_cerca_trail = "" +
                        " SELECT FE_Consolle.CodiceCategoria as CodiceCategoria, FE_Consolle.ChiaveRecordCategoria as ChiaveRecordCategoria " +
                    " FROM            FE_Consolle_Notifiche INNER JOIN " +
                    "                         FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record " +
                    " WHERE        (FE_Consolle_Notifiche.CodiceCategoria = @CodiceCategoria) " +
                    " AND        (FE_Consolle_Notifiche.ChiaveRecordCategoria = @ChiaveRecordCategoria)";
                    SqlCommand cmdfe_sql_cerca_trail = new SqlCommand()
                    {
                        CommandText = fe_sql_cerca_trail
                    };
                    SqlParameter fe_param_CodiceCategoria = new SqlParameter("@CodiceCategoria", CodCategoriaDoc);
                    fe_param_CodiceCategoria.SqlDbType = SqlDbType.Int;
                    cmdfe_sql_cerca_trail.Parameters.Add(fe_param_CodiceCategoria);

                    SqlParameter fe_param_ChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria", idDoc);
                    fe_param_ChiaveRecordCategoria.SqlDbType = SqlDbType.Int;
                    cmdfe_sql_cerca_trail.Parameters.Add(fe_param_ChiaveRecordCategoria);

                    DataTable fe_dtCheck_NotificheTrail = TnetSql.ExecuteReader(cmdfe_sql_cerca_trail);
                    if (fe_dtCheck_NotificheTrail != null && fe_dtCheck_NotificheTrail.Rows.Count > 0)
                    {
                        //Reset su idcategoria e idprospettiva.
                        codCategoria = fe_dtCheck_NotificheTrail.Rows[0]["CodiceCategoria"].ToString();
                        idCampoPadre = fe_dtCheck_NotificheTrail.Rows[0]["ChiaveRecordCategoria"].ToString();
                    }

                    // Retries with the current category; a second empty result returns false.
                    cmd1.Parameters["@CodCategoria"].Value = codCategoria;
                    dtIndici = TnetSql.ExecuteReader(cmd1);
                    if (dtIndici == null || dtIndici.Rows.Count == 0)
                    {
                        Errore += "Nessuna associazione categoria tipo documento trovata.  codice tipo documento: '" + CodTipoDocumento + "'";
                        return false;
                    }
                }


                string strSel = "";

                // Builds 'column as metadata' pairs, comma separated, in position order.
                foreach (DataRow dr in dtIndici.Rows)
                {
                    if (strSel != "")
                    {
                        strSel += " , ";
                    }
                    strSel += dr["NomeCampo"]?.ToString() + "  as " + dr["MetadatoDocumentoInformatico"]?.ToString();
                }

                // The table name is taken from the first mapping row; every row is filtered to the
                // same category, so they share it.
                strSel = " Select " + strSel + " FROM " + dtIndici.Rows[0]["nometabella"]?.ToString() + " where   IdCampo=@IdCampo and CodiceDitta=@CodiceDitta";

                SqlCommand cmdsql = new SqlCommand();

                SqlParameter paramCodiceDitta = new SqlParameter("@CodiceDitta", codDitta);
                paramCodiceDitta.SqlDbType = SqlDbType.NVarChar;
                cmdsql.Parameters.Add(paramCodiceDitta);

                SqlParameter paramIdCampo = new SqlParameter("@IdCampo", idCampoPadre);
                paramIdCampo.SqlDbType = SqlDbType.Int;
                cmdsql.Parameters.Add(paramIdCampo);

                cmdsql.CommandText = strSel;

                // Returns true whatever ExecuteReader yields here, including an empty table.
                dtMetadati = TnetSql.ExecuteReader(cmdsql);

                return true;
            }
            catch (Exception ex)
            {
                // The full exception text, stack trace included, is returned in Errore.
                Errore = ex.ToString();
            }
            return false;
        }

        public static bool EseguiSpFascicolazioneAutom(string utente, string codditt, string azienda, string codOggetto, int codFascicolo, out string errore)
        {
            errore = null;
            try
            {
                // OBJECT_ID with type 'P' returns the procedure's id, or NULL if no such stored
                // procedure exists in the database reached for azienda.
                SqlCommand cmdsql = new SqlCommand("SELECT OBJECT_ID(N'[SP_LANBERIA_WF_faggiorna_Pers]', 'P')");
                DataTable dtcommand = TnetSql.ExecuteReaderBus(cmdsql, azienda);
                if (dtcommand?.Rows.Count > 0)
                {
                    // A NULL cell gives an empty string, so the procedure runs only when it
                    // exists.
                    if (!String.IsNullOrEmpty(dtcommand?.Rows[0][0].ToString()))
                    {
                        // The same command object is reused, switched to a stored procedure call
                        // with its four parameters.
                        cmdsql.CommandText = "SP_LANBERIA_WF_faggiorna_Pers";
                        cmdsql.Parameters.Add("@Codditt", SqlDbType.NVarChar).Value = codditt;
                        cmdsql.Parameters.Add("@Operatore", SqlDbType.NVarChar).Value = utente;
                        cmdsql.Parameters.Add("@CodOggetto", SqlDbType.NVarChar).Value = codOggetto;
                        cmdsql.Parameters.Add("@CodFascicolo", SqlDbType.Int).Value = codFascicolo;
                        cmdsql.CommandType = CommandType.StoredProcedure;
                        dtcommand = TnetSql.ExecuteStoredProcedure(cmdsql, azienda);
                    }
                }
                // Returns true whether the procedure ran or was absent; it returns false only on
                // an exception, whose text goes into errore.
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }
            return false;
        }


        #region Wcf
        public static DataTable RicercaEstesaWcf(int idCategoria, List<ClsFiltroGenerico> lstFiltri, string TipoFiltroAndOR, bool bVisibile, string login)
        {
            // An unknown category yields an empty table, not null.
            TestataProspettiva inst = TestataProspettiva.GetByPk(idCategoria);
            if (inst == null)
            {
                return new DataTable();
            }

            string sql = string.Empty;
            // Adds a trimmed copy of NomeFileOriginale ahead of all the category table's columns.
            string selectRicerca = "SELECT rtrim(ltrim(T1.NomeFileOriginale)) as NomeFileOriginaleRegola ,T1.* ";

            // The left join keeps records without a saved document and matches only the principal
            // one (PRINCIPALE = 'S') for this category.
            string fromRicerca = "FROM  [" + ClsStrutture.Prefisso.P_.ToString() + inst.Descrizione + "] T1 LEFT OUTER JOIN BUS_SalvataggioDoc T2 ON T1.IdCampo = T2.ChiaveRecordCategoria " +
                                 " AND T2.CodiceCategoria = " + idCategoria.ToString() + " AND T2.PRINCIPALE = 'S' ";

            string wherericerca = string.Empty;
            // CostruisciFiltri combines the filters using TipoFiltroAndOR; an empty or null list
            // leaves the query unfiltered.
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                wherericerca = CostruisciFiltri(lstFiltri, TipoFiltroAndOR, false);
            }

            sql = selectRicerca + fromRicerca + wherericerca;

            string visibility = string.Empty;
            // Visibility restrictions apply only when bVisibile is false, using the login's
            // Fascicolo permissions on the category.
            if (!bVisibile)
            {
                visibility = EstraiWhereVisibilitaEstesa(login, idCategoria, "", false, ClsStrutture.enumPermessi.Fascicolo);
            }

            if (!string.IsNullOrEmpty(visibility))
            {
                // A non-empty filter string is treated as having already opened the WHERE clause,
                // so the visibility condition is added with AND; otherwise WHERE is opened here.
                if (!string.IsNullOrEmpty(wherericerca))
                {
                    sql += " AND ";
                }
                else
                {
                    sql += " WHERE ";
                }
                sql += "(" + visibility + ")";
            }

            // Newest modification first, with IdCampo breaking ties.
            sql += " ORDER BY DataUltimaModifica DESC, IdCampo DESC ";

            return TnetSql.ExecuteReader(sql);
        }
        #endregion Wcf

        /// <summary>
        /// Static flag shared by every use of the class; true unless set otherwise.
        /// </summary>
        public static bool FormattaData { get; set; } = true;
    }
}
