/*
 * Static helpers that read and update the e-invoice archive and its category tables with ad hoc
 * SQL run through TnetSql. Each method catches every exception and returns false with the message
 * in err; otherwise it returns true with its results in ref arguments, which the lookups reset
 * first. Their inputs and outputs line up: the category code found by GetIdRecCatFePaByXmlName is
 * what GetCatFePaName and GetNomeAttributoFePaNameByDesc take. The category name from
 * GetCatFePaName is what AggiornoAttributoCat prefixes with P_ to name its table.
 */
using System;
using System.Data;
using System.Data.SqlClient;

using Lanveren.Model;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.GestoreFramework;
using System.Xml.Serialization;

namespace Lanveren.Model.DB
{
    public class FE_QueryCustom
    {
        /// <summary>
        /// Returns true even when no row matches, leaving the three ids at 0, so callers must check
        /// out_NumRecFound. When several rows match, the ids come from the first one only.
        /// </summary>
        public static bool GetIdRecCatFePaByXmlName(string par_AzBusiness, string par_CoddittaBusiness, string par_nome_fattura, ref int out_IdBSD, ref int out_CodCat, ref int out_IdRecCat, ref int out_NumRecFound, ref string err)
        {
            try
            {
                out_IdBSD = 0;
                out_CodCat = 0;
                out_IdRecCat = 0;
                out_NumRecFound = 0;
                err = "";

                // Only rows flagged PRINCIPALE = 'S' count. The COLLATE clause makes the name
                // comparison case-sensitive, so "A.xml" and "a.xml" are different invoices.
                string _sql = ""
                    + " select "
                    + "   Id,"
                    + "   CodiceCategoria,"
                    + "   ChiaveRecordCategoria"
                    + " from "
                    + "   [BUS_SalvataggioDoc]"
                    + " where "
                    + "   [AziendaBusiness] = @AziendaBusiness"
                    + "   and [codditt] = @CodDittaBusiness"
                    + "   and PRINCIPALE = 'S' "
                    + "  and ie_nome_fattura = @NomeFattura COLLATE SQL_Latin1_General_CP1_CS_AS"
                    + "";

                SqlCommand cmd = new SqlCommand();
                cmd.CommandText = _sql;

                SqlParameter paramAzBusiness = new SqlParameter("@AziendaBusiness", SqlDbType.NVarChar);
                paramAzBusiness.Value = par_AzBusiness;
                cmd.Parameters.Add(paramAzBusiness);

                SqlParameter paramCoddittaBusiness = new SqlParameter("@CodDittaBusiness", SqlDbType.NVarChar);
                paramCoddittaBusiness.Value = par_CoddittaBusiness;
                cmd.Parameters.Add(paramCoddittaBusiness);

                SqlParameter paramNomeFattura = new SqlParameter("@NomeFattura", SqlDbType.NVarChar);
                paramNomeFattura.Value = par_nome_fattura;
                cmd.Parameters.Add(paramNomeFattura);

                DataTable dt = new DataTable();
                dt = TnetSql.ExecuteReader(cmd);
                out_NumRecFound = dt.Rows.Count;
                if (dt != null && dt.Rows.Count > 0)
                {
                    // Field<Int32> throws on a NULL cell or a non-int column, which lands in the
                    // catch and returns false.
                    out_IdBSD = Convert.ToInt32(dt.Rows[0].Field<Int32>("Id"));
                    out_CodCat = Convert.ToInt32(dt.Rows[0].Field<Int32>("CodiceCategoria"));
                    out_IdRecCat = Convert.ToInt32(dt.Rows[0].Field<Int32>("ChiaveRecordCategoria"));
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Sets out_CatName only when exactly one TestataProspettiva row has the code. No rows or
        /// several rows leave it empty while still returning true.
        /// </summary>
        public static bool GetCatFePaName(int par_CodCat, ref string out_CatName, ref string err)
        {
            try
            {
                out_CatName = "";
                err = "";

                // The code is an int, so the concatenated text is only digits with an optional
                // minus sign.
                string _sql = "select Descrizione from [TestataProspettiva] where [Codice] = " + Convert.ToString(par_CodCat);

                DataTable dt = new DataTable();
                dt = TnetSql.ExecuteReader(_sql);
                if (dt != null && dt.Rows.Count == 1)
                {
                    out_CatName = dt.Rows[0].Field<string>("Descrizione");
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// As in GetCatFePaName, the name is set only on exactly one match. The description is sent
        /// as a VarChar parameter, while the category code is concatenated as an int.
        /// </summary>
        public static bool GetNomeAttributoFePaNameByDesc(int par_CodCat, string par_DescrAttrib, ref string out_NomeAttributo, ref string err)
        {
            try
            {
                out_NomeAttributo = "";
                err = "";

                string _sql = ""
                    + " select "
                    + "   [Nome]"
                    + " from "
                    + "   [StrutturaProspettive]"
                    + " where "
                    + "   [CodScheda]= " + Convert.ToString(par_CodCat)
                    + "  and [Descrizione] = @DescrAttrib";

                SqlCommand cmd = new SqlCommand();
                cmd.CommandText = _sql;

                SqlParameter paramDescrAttrib = new SqlParameter("@DescrAttrib", par_DescrAttrib);
                paramDescrAttrib.SqlDbType = SqlDbType.VarChar;
                cmd.Parameters.Add(paramDescrAttrib);

                DataTable dt = new DataTable();
                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count == 1)
                {
                    out_NomeAttributo = dt.Rows[0].Field<string>("Nome");
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Writes one attribute of one category record. The table is P_ followed by the trimmed
        /// category name, so " Ordini " gives [P_Ordini], and the column is par_Attrib. Both names
        /// are bracket-quoted with ] doubled so each stays a single identifier. NumRecUpdated
        /// receives the affected row count; on failure it keeps whatever the caller passed in.
        /// </summary>
        public static bool AggiornoAttributoCat(string par_CodDittaBF, string par_CatName, int par_IdCampo, string par_Attrib, string par_AttribNewValue, ref int NumRecUpdated, ref string err)
        {
            try
            {
                err = "";

                // A null category name throws at Trim, and the catch turns that into a false
                // return.
                string _sql = ""
                    + " update "
                    + "   [P_" + par_CatName.Trim().Replace("]", "]]") + "]"
                    + " set "
                    + "   [" + (par_Attrib ?? "").Replace("]", "]]") + "] = @AttribNewValue"
                    + " where "
                    + "   [CodiceDitta]= @CodDittaBF"
                    + "   and [IdCampo] = " + Convert.ToString(par_IdCampo)
                    + "";

                SqlCommand cmd = new SqlCommand();
                cmd.CommandText = _sql;

                SqlParameter paramAttribNewValue = new SqlParameter("@AttribNewValue", SqlDbType.NVarChar);
                paramAttribNewValue.Value = par_AttribNewValue;
                cmd.Parameters.Add(paramAttribNewValue);

                SqlParameter paramCodDittaBF = new SqlParameter("@CodDittaBF", SqlDbType.NVarChar);
                paramCodDittaBF.Value = par_CodDittaBF;
                cmd.Parameters.Add(paramCodDittaBF);

                NumRecUpdated = TnetSql.ExecuteNonQuery(cmd);

                return true;

            }
            catch (Exception ex)
            {
                err = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Sets one named column, always as NVarChar, on the archived row matched by Id,
        /// CodiceCategoria and ChiaveRecordCategoria together, the same triple
        /// GetIdRecCatFePaByXmlName returns. The column name is bracket-quoted with ] doubled.
        /// </summary>
        public static bool AggiornoPkBusSalvataggioDoc(int par_Id, int par_CodCat, int par_IdRecCat,  string par_FieldName, string par_FieldNewValue, ref int NumRecUpdated, ref string err)
        {
            try
            {
                err = "";

                string _sql = ""
                    + " update "
                    + "   [BUS_SalvataggioDoc]"
                    + " set "
                    + "   [" + (par_FieldName ?? "").Replace("]", "]]") + "] = @FieldNewValue"
                    + " where "
                    + "   [Id] = " + Convert.ToString(par_Id)
                    + "   and [CodiceCategoria] = " + Convert.ToString(par_CodCat)
                    + "   and [ChiaveRecordCategoria] = " + Convert.ToString(par_IdRecCat)
                    + "";

                SqlCommand cmd = new SqlCommand();
                cmd.CommandText = _sql;

                SqlParameter paramAttribNewValue = new SqlParameter("@FieldNewValue", SqlDbType.NVarChar);
                paramAttribNewValue.Value = par_FieldNewValue;
                cmd.Parameters.Add(paramAttribNewValue);

                NumRecUpdated = TnetSql.ExecuteNonQuery(cmd);

                return true;

            }
            catch (Exception ex)
            {
                err = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Renames the e-invoice xml name (ie_nome_fattura) stored on the archived rows of the
        /// business company and firm, from par_XmlName to par_XmlNewName (the name without its
        /// extra extension). Never throws: returns false with the message in err.
        /// </summary>
        public static bool RemoveExtFromFePaXmlName(string par_AzBusiness, string par_CoddittaBusiness, string par_XmlName, string par_XmlNewName, ref string err)
        {
            try
            {
                err = "";
                SqlCommand cmd = new SqlCommand();
                cmd.CommandText = "update [BUS_SalvataggioDoc] set ie_nome_fattura = @NomeNuovo"
                    + " where [AziendaBusiness] = @AziendaBusiness and [codditt] = @CodDittaBusiness"
                    + " and ie_nome_fattura = @NomeFattura COLLATE SQL_Latin1_General_CP1_CS_AS";
                cmd.Parameters.Add(new SqlParameter("@NomeNuovo", SqlDbType.NVarChar) { Value = par_XmlNewName });
                cmd.Parameters.Add(new SqlParameter("@AziendaBusiness", SqlDbType.NVarChar) { Value = par_AzBusiness });
                cmd.Parameters.Add(new SqlParameter("@CodDittaBusiness", SqlDbType.NVarChar) { Value = par_CoddittaBusiness });
                cmd.Parameters.Add(new SqlParameter("@NomeFattura", SqlDbType.NVarChar) { Value = par_XmlName });
                // The affected count is discarded, so true means only that the statement ran, not
                // that any row was renamed. The name match uses the same case-sensitive collation
                // as GetIdRecCatFePaByXmlName.
                TnetSql.ExecuteNonQuery(cmd);
                return true;
            }
            catch (Exception ex)
            {
                err = ex.Message;
                return false;
            }
        }
    }
}
