/*
 * Builds SQL WHERE text from lists of ClsFiltroGenerico filters, reads dynamic base tables through
 * the GetTabellaBase overloads, and assigns and checks protocol numbers on category tables. Filter
 * values are formatted by Tipo.GetFormatoParametroByOperatore and joined into the clause as text,
 * while the protocol queries pass their values as SqlParameters and build only table names from
 * TestataProspettiva.Descrizione. Filters are changed in place: the like wildcards, Suffisso and
 * the blanking done for the null operators stay on the objects, so running the same list through a
 * builder twice wraps the values again. For a new category row, InsertTabDinamicaCategorie commits
 * the insert and the next protocol number together, then calls ControlloUnivocitaProtocollo and
 * deletes the row if the check fails or finds a duplicate.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;

namespace Lanveren.Model.DB
{
    public static partial class EntityDinamica
    {

        /// <summary>
        /// Without ByPassProgressivi, filters are grouped by Progressivo from 1 to the highest
        /// value. Each group goes in parentheses, its conditions are joined by OR, and groups are
        /// joined by filtroAndOr. Example with A and B at 1, C at 2 and "AND": " WHERE  ( (A) OR(B)
        /// )  AND  ( (C) ) ". With ByPassProgressivi there is a single pass, the conditions are
        /// joined by filtroAndOr, and the groups get no parentheses.
        /// </summary>
        public static string CostruisciFiltri(List<ClsFiltroGenerico> filtri, string filtroAndOr, bool ByPassProgressivi,string NomeCategoria)
        {
            string filtroWhere = " WHERE ";

            // Starting at 1 makes the loop below run at least once. It stays 1 under
            // ByPassProgressivi, so that single pass takes every filter at once.
            int iCountProg = 1;
            #region GetMaxProg
            if (!ByPassProgressivi)
            {
                foreach (ClsFiltroGenerico f in filtri)
                {
                    if (f.Progressivo > iCountProg)
                    {
                        iCountProg = f.Progressivo;
                    }
                }
            }
            #endregion GetMaxProg
            // The incoming connector is kept here because filtroAndOr is overwritten with " OR "
            // for the conditions inside a group. The saved value is used only between groups.
            string filtroAndOrSaved = filtroAndOr;
            for (int i = 1; i <= iCountProg; i++)
            {
                // Reset for each group, so the first condition of every group gets no leading
                // connector.
                bool bFirst = true;
                if (!ByPassProgressivi)
                {
                    filtroAndOr = " OR ";
                    // The clause is still " WHERE " only before the first group, so no connector
                    // is placed ahead of it.
                    if (filtroWhere != " WHERE ")
                    {
                        filtroWhere += " " + filtroAndOrSaved + " ";
                    }

                    filtroWhere += " ( ";
                }
                foreach (ClsFiltroGenerico f in filtri)
                {
                    if (!string.IsNullOrEmpty(f.NomeFiltro))
                    {
                        // These three names never become a normal condition. Without bypass, a
                        // filter whose Progressivo is 0 or negative never matches i and is
                        // dropped.
                        if (f.NomeFiltro != "MultiFile_Associazione.ValoreKeyTabBase" && f.NomeFiltro!= "MultiFile_Associazione.Visualizzazione" 
                            && f.NomeFiltro != "ASLotti.Ricerca" 
                            && (f.Progressivo == i || ByPassProgressivi))//per esclusione
                        {
                            // Suffisso is filled only when it is empty. It is written onto the
                            // filter itself, so the category prefix remains for later uses of the
                            // same object.
                            if (!string.IsNullOrEmpty(NomeCategoria) && string.IsNullOrEmpty(f.Suffisso))
                            {
                                f.Suffisso = NomeCategoria + ".";
                            }

                            string descrizione, strValore1Formattato, strValore2Formattato, strOperat;
                            PreparaFiltro(f, out descrizione, out strValore1Formattato, out strValore2Formattato, out strOperat);
                            // The % is removed before the emptiness test because PreparaFiltro has
                            // already wrapped Valore2 for like operators. An empty second value
                            // becomes "%%", which this test still treats as single-valued.
                            if (f.Valore2 != null && !f.Valore2.Equals(string.Empty) && !f.Valore2.Replace("%", "").Equals(string.Empty))
                            {
                                if (!bFirst)
                                {
                                    // BETWEEN takes both values as "x BETWEEN v1 AND v2". Any
                                    // other operator is combined with an upper bound "x<=v2".
                                    if (strOperat.ToUpper().Contains("BETWEEN"))
                                    {

                                        filtroWhere += filtroAndOr + " (" + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + strValore2Formattato + ") ";

                                    }
                                    else
                                    {
                                        filtroWhere += filtroAndOr + " (" + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + descrizione + "<=" + strValore2Formattato + " ) ";

                                    }
                                }
                                else
                                {
                                    if (strOperat.ToUpper().Contains("BETWEEN"))
                                    {
                                        filtroWhere += " (" + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + strValore2Formattato + " ) ";

                                    }
                                    else
                                    {
                                        // Any operator whose upper-case text contains "DA" is
                                        // handled as a range. It is a lower bound from strOperat
                                        // plus an optional "<=" upper bound.
                                        if (f.Operatore.ToUpper().Contains("DA"))//Che non sia in mezzo
                                        {
                                            if (strValore1Formattato != null)
                                            {
                                                filtroWhere += " (" + descrizione + " " + strOperat + " " + strValore1Formattato;
                                            }
                                            if (strValore2Formattato != string.Empty)
                                            {
                                                if (strValore1Formattato != null)
                                                {
                                                    filtroWhere += " AND ";
                                                }
                                                filtroWhere += descrizione + "<=" + strValore2Formattato + " ";
                                            }
                                            filtroWhere += " ) ";
                                        }
                                        else
                                        {
                                            // For other two-value operators, the same operator is
                                            // applied to the second value.
                                            filtroWhere += " (" + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + descrizione + strOperat + strValore2Formattato + ") ";
                                        }
                                    }
                                }

                            }
                            else
                            {

                                // One-value case: one parenthesised "descrizione operator value"
                                // term. For the null operators, descrizione already holds the
                                // whole predicate and the other parts are empty.
                                if (!bFirst)
                                {
                                    filtroWhere += filtroAndOr + "( " + descrizione + " " + strOperat + " " + strValore1Formattato + " ) ";
                                }
                                else
                                {
                                    filtroWhere += "( " + descrizione + " " + strOperat + " " + strValore1Formattato + " ) ";
                                }
                            }
                            bFirst = false;
                        }

                        // This is added apart from the Progressivo match and the group connector.
                        // It refers to alias T3, so it works only in a query that defines that
                        // alias.
                        if (f.NomeFiltro == "ASLotti.Ricerca")
                        {
                            filtroWhere += " AND (T3.CodCampo IS NULL) ";
                        }

                    }
                }
                if (!ByPassProgressivi)
                {
                    filtroWhere += " ) ";
                }
            }
            return filtroWhere;
        }
        /// <summary>
        /// Turns one filter into its column expression, SQL operator and formatted values. Example:
        /// Suffisso "Cat." and NomeFiltro "Data Doc" give "Cat.[Data Doc]". Valore and Valore2 are
        /// rewritten on the filter object.
        /// </summary>
        static void PreparaFiltro(ClsFiltroGenerico filtro, out string descrizione, out string strValore1Formattato, out string strValore2Formattato, out string strOperat)
        {
            Tipo tipo = filtro.Tipo;
            descrizione = filtro.Suffisso + "[" + filtro.NomeFiltro + "]";
            // For type letter "D", the column is converted to an mm/dd/yyyy string (style 101) and
            // back to datetime. This drops the time of day, so equality matches a whole day.
            if (tipo.Lettera == "D")
            {
                descrizione = "convert(datetime, convert(varchar(10)," + descrizione + ", 101))";
            }
            strValore1Formattato = string.Empty;
            strValore2Formattato = string.Empty;
            strOperat = ClsOperatoreFiltro.GetOperatoreSql(filtro.Operatore);
            // Example: "abc" becomes "%abc%". A null Valore2 concatenates as empty and becomes
            // "%%".
            if (filtro.Operatore.Equals("contiene") || filtro.Operatore.Equals("non contiene") || filtro.Operatore.Equals("not like"))
            {
                filtro.Valore = "%" + filtro.Valore + "%";
                filtro.Valore2 = "%" + filtro.Valore2 + "%";
            }
            if (filtro.Operatore.Equals("finisce per"))
            {
                filtro.Valore = "%" + filtro.Valore;
                filtro.Valore2 = "%" + filtro.Valore2;
            }
            if (filtro.Operatore.Equals("inizia per"))
            {
                filtro.Valore = filtro.Valore + "%";
                filtro.Valore2 = filtro.Valore2 + "%";
            }
            // Formatting runs after the wildcards are added, so the % signs end up inside the
            // formatted literal.
            strValore1Formattato = tipo.GetFormatoParametroByOperatore(filtro.Valore);
            strValore2Formattato = tipo.GetFormatoParametroByOperatore(filtro.Valore2);

            // A value for "in" is wrapped in parentheses unless its formatted form already
            // contains "(".
            if (filtro.Operatore.ToLower().Trim().Equals("in") && !strValore1Formattato.Contains("("))
            {
                strValore1Formattato = "(" + strValore1Formattato + ")";
            }
            // For "non nullo" and "nullo", descrizione holds the whole IS NULL test, and the
            // operator and values are blanked so that callers appending them add nothing.
            if (filtro.Operatore.Equals("non nullo"))
            {
                filtro.Valore = string.Empty;
                filtro.Valore2 = string.Empty;
                strOperat = string.Empty;
                descrizione = "NOT (" + descrizione + " IS NULL ) ";
                strValore1Formattato = string.Empty;
                strValore2Formattato = string.Empty;
            }
            if (filtro.Operatore.Equals("nullo"))
            {
                filtro.Valore = string.Empty;
                filtro.Valore2 = string.Empty;
                strOperat = string.Empty;
                descrizione = "(" + descrizione + " IS NULL) ";
                strValore1Formattato = string.Empty;
                strValore2Formattato = string.Empty;
            }
        }

        /// <summary>
        /// Simpler variant. It has no Progressivo groups and no Suffisso, joins every condition
        /// with filtroAndOr, and wraps no condition in parentheses. The "da" operator is matched
        /// exactly here, not by substring.
        /// </summary>
        static string CostruisciFiltri(List<ClsFiltroGenerico> filtri, string filtroAndOr, List<CampiTabella> lstCampiTabella)
        {
            string filtroWhere = " WHERE ";
            bool bFirst = true;
            foreach (ClsFiltroGenerico f in filtri)
            {
                string descrizione = "[" + f.NomeFiltro + "]";

                string strValore1Formattato = string.Empty;
                string strValore2Formattato = string.Empty;
                string strOperat = ClsOperatoreFiltro.GetOperatoreSql(f.Operatore);

                Tipo tipo = f.Tipo;

                if (f.Operatore.Equals("contiene") || f.Operatore.Equals("non contiene") || f.Operatore.Equals("not like"))
                {
                    f.Valore = "%" + f.Valore + "%";
                    f.Valore2 = "%" + f.Valore2 + "%";
                }

                if (f.Operatore.Equals("finisce per"))
                {
                    f.Valore = "%" + f.Valore;
                    f.Valore2 = "%" + f.Valore2;
                }
                if (f.Operatore.Equals("inizia per"))
                {
                    f.Valore = f.Valore + "%";
                    f.Valore2 = f.Valore2 + "%";
                }

                strValore1Formattato = tipo.GetFormatoParametroByOperatore(f.Valore);
                strValore2Formattato = tipo.GetFormatoParametroByOperatore(f.Valore2);


                if (f.Operatore.Equals("non nullo"))
                {
                    f.Valore = string.Empty;
                    f.Valore2 = string.Empty;
                    strOperat = string.Empty;
                    descrizione = "NOT (" + descrizione + " IS NULL ) ";
                    strValore1Formattato = string.Empty;
                    strValore2Formattato = string.Empty;
                }
                if (f.Operatore.Equals("nullo"))
                {
                    f.Valore = string.Empty;
                    f.Valore2 = string.Empty;
                    strOperat = string.Empty;
                    descrizione = "(" + descrizione + " IS NULL) ";
                    strValore1Formattato = string.Empty;
                    strValore2Formattato = string.Empty;
                }

                // Range filter. It builds ">= v1" and/or "<= v2", using only the bounds that are
                // present. Example: v1 "10" with v2 empty gives " [x] >= 10 ".
                if (f.Operatore.Equals("da"))
                {
                    string filter = "";
                    if (strValore1Formattato != string.Empty)
                    {
                        filter = " " + descrizione + " >= " + strValore1Formattato + " ";
                    }
                    if (strValore2Formattato != string.Empty)
                    {
                        if (strValore1Formattato != string.Empty)
                        {
                            filter = filter + " AND ";
                        }

                        filter = filter + " " + descrizione + " <= " + strValore2Formattato + " ";
                    }
                    if (filter != string.Empty)
                    {

                        if (!bFirst)
                        {
                            filtroWhere += filtroAndOr;
                        }
                        filtroWhere += filter;

                    }
                    else
                    {
                        // A range with neither bound adds nothing. Skipping the bFirst update
                        // keeps the next filter without a leading connector.
                        continue;
                    }
                }
                else
                {
                    if (f.Valore2 != null && !f.Valore2.Equals(string.Empty))
                    {
                        if (!bFirst)
                        {
                            // This BETWEEN test is case-sensitive, unlike the upper-cased test in
                            // the public overload.
                            if (strOperat.Contains("BETWEEN"))
                            {
                                filtroWhere += filtroAndOr + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + strValore2Formattato + " ";
                            }
                            else
                            {
                                filtroWhere += filtroAndOr + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + descrizione + strOperat + strValore2Formattato + " ";
                            }
                        }
                        else
                        {
                            if (strOperat.Contains("BETWEEN"))
                            {
                                filtroWhere += descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + strValore2Formattato + " ";
                            }
                            else
                            {
                                filtroWhere += descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + descrizione + strOperat + strValore2Formattato + " ";
                            }
                        }
                    }
                    else
                    {

                        // Each element of an IN list is formatted on its own. Example: Valore "(1,
                        // 2,3)" is trimmed of its outer parentheses, split on commas, formatted
                        // item by item and rejoined as "(f(1),f(2),f(3))".
                        if (strOperat.Trim().ToUpper() == "IN")
                        {
                            strValore1Formattato = "(" + string.Join(",", f.Valore.Trim().TrimStart('(').TrimEnd(')').Split(',').Select(v => tipo.GetFormatoParametroByOperatore(v.Trim()))) + ")";
                        }
                        if (!bFirst)
                        {
                            filtroWhere += filtroAndOr + descrizione + " " + strOperat + " " + strValore1Formattato + " ";
                        }
                        else
                        {
                            filtroWhere += descrizione + " " + strOperat + " " + strValore1Formattato + " ";
                        }
                    }
                }

                bFirst = false;
            }
            return filtroWhere;
        }
        /// <summary>
        /// Reads a base table with ordering. Returns null if GetOrderByTabellaBase reports an error
        /// or an exception is thrown, with the text in errore. Returns an empty DataTable if no
        /// Tabelle row has iCodice.
        /// </summary>
        public static DataTable GetTabellaBase(bool bIsPaginato, int iCodice, List<ClsFiltroGenerico> lstFiltro, string strFiltroAndOr, string[] campiOrdinamento, out string errore)
        {
            errore = string.Empty;
            int iTop = 0;
            try
            {
                string orderBy = GetOrderByTabellaBase(campiOrdinamento, iCodice, out errore);
                if (bIsPaginato)
                {
                    Parametri parametri = Parametri.GetByPk(0);
                    // When paging, the row limit comes from TopGriglia of the Parametri row with
                    // key 0. A null value becomes 0.
                    iTop = (parametri.TopGriglia == null) ? 0 : parametri.TopGriglia.Value;
                }
                Tabelle tabella = Tabelle.GetByPk(iCodice);
                DataTable tabellaBase = new DataTable();
                if (tabella != null)
                {
                    List<CampiTabella> lstCampiTabella = CampiTabella.GetByCodice(iCodice);
                    // At this point errore holds only what GetOrderByTabellaBase reported. Any
                    // text there makes the result null.
                    if (errore.Equals(string.Empty))
                    {
                        GetValori(iTop, ClsStrutture.Prefisso.T_.ToString(), tabella.Descrizione, lstFiltro, strFiltroAndOr, lstCampiTabella, orderBy, out tabellaBase);
                    }
                    else
                    {
                        tabellaBase = null;
                    }
                }

                return tabellaBase;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return null;
            }
        }

        /// <summary>
        /// The caller's iTop is kept only when not paging and it is positive. Example: not paged
        /// with 50 gives 50. Not paged with 0, or paged, gives TopGriglia.
        /// </summary>
        public static DataTable GetTabellaBase(bool bIsPaginato, int iTop, int iCodice, List<ClsFiltroGenerico> lstFiltro, string strFiltroAndOr, string[] campiOrdinamento, out string errore)
        {
            errore = string.Empty;
            try
            {
                string orderBy = GetOrderByTabellaBase(campiOrdinamento, iCodice, out errore);
                if (bIsPaginato)
                {
                    Parametri parametri = Parametri.GetByPk(0);
                    iTop = (parametri.TopGriglia == null) ? 0 : parametri.TopGriglia.Value;
                }
                if (iTop <= 0)
                {
                    Parametri parametri = Parametri.GetByPk(0);
                    iTop = (parametri.TopGriglia == null) ? 0 : parametri.TopGriglia.Value;
                }
                Tabelle tabella = Tabelle.GetByPk(iCodice);
                DataTable tabellaBase = new DataTable();
                if (tabella != null)
                {
                    List<CampiTabella> lstCampiTabella = CampiTabella.GetByCodice(iCodice);
                    if (errore.Equals(string.Empty))
                    {
                        GetValori(iTop, ClsStrutture.Prefisso.T_.ToString(), tabella.Descrizione, lstFiltro, strFiltroAndOr, lstCampiTabella, orderBy, out tabellaBase);
                    }
                    else
                    {
                        tabellaBase = null;
                    }

                }
                return tabellaBase;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return null;
            }
        }

        /// <summary>
        /// Works out the paged row limit the same way, then hands off to the overload that takes
        /// iTop.
        /// </summary>
        public static DataTable GetTabellaBase(bool bIsPaginato, int iCodice, List<ClsFiltroGenerico> lstFiltro, string strFiltroAndOr, string codiceDittaBusinessFile, out string errore)
        {
            int iTop = 0;
            if (bIsPaginato)
            {
                Parametri parametri = Parametri.GetByPk(0);
                iTop = (parametri.TopGriglia == null) ? 0 : parametri.TopGriglia.Value;
            }
            return GetTabellaBase(bIsPaginato, iCodice, lstFiltro, strFiltroAndOr, codiceDittaBusinessFile, iTop, out errore);
        }

        /// <summary>
        /// Reads through GetValoriFromTabBase with no ordering. For tables marked Generale "N", an
        /// equality filter on CodiceDitta with the given company code is added first.
        /// </summary>
        public static DataTable GetTabellaBase(bool bIsPaginato, int iCodice, List<ClsFiltroGenerico> lstFiltro, string strFiltroAndOr, string codiceDittaBusinessFile, int iTop, out string errore)
        {
            errore = string.Empty;
            try
            {
                Tabelle tabella = Tabelle.GetByPk(iCodice);
                DataTable tabellaBase = new DataTable();
                if (tabella != null)
                {
                    List<CampiTabella> lstCampiTabella = CampiTabella.GetByCodice(iCodice);
                    if (errore.Equals(string.Empty))
                    {
                        if(tabella.Generale =="N")
                        {
                            ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                            filtro.NomeFiltro = ClsStrutture.CampiBase.CodiceDitta.ToString();
                            filtro.Operatore = "=";
                            filtro.Tipo = Tipo.GetTipoGenericByLettera("A");
                            filtro.Valore = codiceDittaBusinessFile;
                            if(lstFiltro == null)
                            {
                                lstFiltro = new List<ClsFiltroGenerico>();
                            }
                            // The company filter is added to the caller's list, not a copy.
                            // Calling again with the same list adds a second identical filter.
                            lstFiltro.Add(filtro);
                        }
                        GetValoriFromTabBase(iTop, ClsStrutture.Prefisso.T_.ToString(), tabella.Descrizione, lstFiltro, strFiltroAndOr, lstCampiTabella, out tabellaBase);
                    }
                    else
                    {
                        tabellaBase = null;
                    }
                }

                return tabellaBase;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return null;
            }
        }
        /// <summary>
        /// Categoria and Tabella both resolve through TestataProspettiva. Any other prefix, or a
        /// missing row, returns an empty string.
        /// </summary>
        static string GetNomeTabella(int iCodice, ClsStrutture.Prefisso prefisso)
        {
            if (prefisso == ClsStrutture.Prefisso.Categoria)
            {
                TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(iCodice);
                if (testataProspettiva != null)
                {
                    return testataProspettiva.Descrizione;
                }
            }
            if (prefisso == ClsStrutture.Prefisso.Tabella)
            {
                TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(iCodice);
                if (testataProspettiva != null)
                {
                    return testataProspettiva.Descrizione;
                }
            }
            return string.Empty;
        }
        /// <summary>
        /// GetInsertCommandTabellaBase builds the command. The result is what
        /// TnetSql.ExecuteNonQuery returns for it.
        /// </summary>
        public static int InsertTabDinamicaTabelleBase(int iCodice, List<ClsValoriCorpoTabellaBase> lstValori, bool bTestEsistenza)
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommandTabellaBase(iCodice, lstValori, bTestEsistenza));
        }
        /// <summary>
        /// Runs stored procedure bf_sp_protocollo for the company, category and document. Returns
        /// the first column of the first row as text, or "" when nothing comes back.
        /// </summary>
        public static string GetProtocolloDescrittivoByFunction(string CodiceDitta, int idCategoria, int idDocumento)
        { 
            
                using (SqlCommand cmdSql = new SqlCommand())
                {
                cmdSql.CommandText = ("bf_sp_protocollo");
                cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.NVarChar).Value = CodiceDitta;
                    cmdSql.Parameters.Add("@CodiceCategoria", SqlDbType.Int).Value = idCategoria;
                    cmdSql.Parameters.Add("@idCampo", SqlDbType.Int).Value = idDocumento;
                cmdSql.CommandType = CommandType.StoredProcedure;
                DataTable dt = TnetSql.ExecuteReader(cmdSql);
                    if (dt != null && dt.Rows.Count > 0)
                    {
                        return dt.Rows[0][0].ToString();
                    }
                    else {
                        return "";
                    }
                }                  
                
           
        }
        /// <summary>
        /// Returns false only when the protocol is missing or the document has no row and no number
        /// to check. It returns true otherwise and reports a clash through TrovatoDuplicato. The
        /// number checked is numeroProtocolloChek, or else the one stored on the document. It is
        /// searched in every category with the same protocol type and series.
        /// </summary>
        public static bool ControlloUnivocitaProtocollo(int par_ProtocoloID, string codditta, int iCodiceCategoria, int idDocumento, bool bUpdate, 
            ref bool TrovatoDuplicato,int? numeroProtocolloChek,ref string  Errore)
        {
            TrovatoDuplicato = false;
            Protocollo idProt = Protocollo.GetByPk(par_ProtocoloID);
            if (idProt == null) {
                Errore = "Protocollo non trovato";
                return false;
            }
            // An update with idDocumento 0 is checked against the insert flag, not the update
            // flag.
            if (bUpdate && idDocumento != 0)
            {
                if (idProt.DisbilitaUnivocitaUpdate == "S")
                {
                    return true;
                }
            }
            else {
                if (idProt.DisabilitaUnivocitaInsert == "S")
                {
                    return true;
                }
            }
            ClsStrutture.Prefisso tipoStrutt = ClsStrutture.Prefisso.Categoria;
            TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(iCodiceCategoria);
            SqlCommand cmdSql = new SqlCommand();
            // The enum name is put in front of the category description to make the table name.
            // Example: Descrizione "Fatture" gives [CategoriaFatture].
            string sqlQuery = @"  select    [Numero Protocollo] as numero ,[Serie Protocollo]  ,[Tipo Protocollo]    from   [" + tipoStrutt.ToString()+ testataProspettiva.Descrizione + @"]   where     [CodiceDitta]=@codditta and   [IdCampo]=@idCampo ";
            SqlParameter par =new SqlParameter("@idCampo", idDocumento);
            par.SqlDbType = SqlDbType.Int;
            cmdSql.Parameters.Add(par);
            SqlParameter par2 =new SqlParameter("@codditta", codditta);
            par2.SqlDbType = SqlDbType.NVarChar;
            cmdSql.Parameters.Add(par2);
            cmdSql.CommandText = sqlQuery;
            DataTable dt = TnetSql.ExecuteReader(cmdSql);
            // A missing document row matters only when no explicit number was supplied. With
            // numeroProtocolloChek set, the search goes ahead.
            if (dt == null || dt.Rows.Count == 0)
            {
                if (numeroProtocolloChek == null)
                {
                    Errore = "Documento senza protocollo";
                    return false;
                }
            }
           
            SqlCommand cmdSql3 = new SqlCommand();
            string sqlQuery3 = "SELECT [Codice] from [TestataProspettiva] ";
            sqlQuery3 += "where  [TipoProtocollo] =@tipo and [SerieProtocollo] =@serie";
            SqlParameter par3 =new SqlParameter("@tipo", idProt.Tipo);
            par3.SqlDbType = SqlDbType.NVarChar;
            cmdSql3.Parameters.Add(par3);
            SqlParameter par4 =new SqlParameter("@serie", idProt.Serie);
            par4.SqlDbType = SqlDbType.NVarChar;
            cmdSql3.Parameters.Add(par4);
            cmdSql3.CommandText = sqlQuery3;
            DataTable dt3 = TnetSql.ExecuteReader(cmdSql3);
            // Each row is a category sharing this protocol's type and series. Numbers must be
            // unique across all of them, not only in the document's own table.
            foreach (DataRow rw in dt3.Rows)
            {
                int idCampoValore = Convert.ToInt32(rw["Codice"].ToString());
              
                TestataProspettiva testataProspettivaValore = TestataProspettiva.GetByPk(idCampoValore);
                // Only rows marked as the latest revision count. They must also match type, series
                // and number, and their DataCreazione year must equal the protocol's Anno.
                string sqlQuery2 = @"  select    *   from   [" + tipoStrutt.ToString() + testataProspettivaValore.Descrizione + @"]"+
                    "   where  [CodiceDitta]=@codditta " +
                    " and [Ultima Revisione]='S' " +
                    " and    [Tipo Protocollo] =@tipo "+
                    "  and    [Serie Protocollo] =@serie "+
                    "  and    [Numero Protocollo] =@numero " +
                    " and   year( [DataCreazione]) =@anno";
                SqlCommand cmdSql2 = new SqlCommand();
                SqlParameter par2A = new SqlParameter("@codditta", codditta);
                par2A.SqlDbType = SqlDbType.NVarChar;
                cmdSql2.Parameters.Add(par2A);
                SqlParameter par2B = new SqlParameter("@tipo", idProt.Tipo);
                par2B.SqlDbType = SqlDbType.NVarChar;
                cmdSql2.Parameters.Add(par2B);
                SqlParameter par2C = new SqlParameter("@serie", idProt.Serie);
                par2C.SqlDbType = SqlDbType.NVarChar;
                cmdSql2.Parameters.Add(par2C);
                SqlParameter par2D = new SqlParameter("@anno", idProt.Anno);
                par2D.SqlDbType = SqlDbType.Int;
                cmdSql2.Parameters.Add(par2D);
                SqlParameter par2E = new SqlParameter();
                par2E.ParameterName = "@numero";
                if (numeroProtocolloChek != null)
                {
                    par2E.Value = numeroProtocolloChek.Value;
                }
                else
                {
                    // dt surely has a row here, because a null numeroProtocolloChek with no rows
                    // already returned false above.
                    par2E.Value = dt.Rows[0]["numero"];
                }
                par2E.SqlDbType = SqlDbType.NVarChar;
                cmdSql2.Parameters.Add(par2E);
                // In the document's own category, its own row is excluded so that it does not
                // match itself.
                if (idCampoValore == iCodiceCategoria)
                {
                    sqlQuery2 += " and  [IdCampo]<>@idCampo ";
                    SqlParameter par2F = new SqlParameter("@idCampo", idDocumento);
                    par2F.SqlDbType = SqlDbType.Int;
                    cmdSql2.Parameters.Add(par2F);
                }
                cmdSql2.CommandText = sqlQuery2;
                DataTable dt2 = TnetSql.ExecuteReader(cmdSql2);
                if (dt2 != null && dt2.Rows.Count > 0)
                {
                    // The first category with a match ends the search.
                    TrovatoDuplicato = true;
                    return true;
                }
            }
            return true;
         
        }
        /// <summary>
        /// Sets the protocol counter directly to numeroProtocollo, even if that lowers it, in a
        /// one-command transaction. The command's SQL text is then logged.
        /// </summary>
        public static void AssegnaProtocolloProtocollo( int par_ProtocoloID, int numeroProtocollo, string tipoProtocollo, string serieProtocollo, string codDitta,string _login)
        {
            TnetSqlCommandCollection cmds = new TnetSqlCommandCollection();
            SqlCommand cmdSql2 = new SqlCommand();

            string sqlQuery = " update Protocollo set [NumeroProtocollo]=@NumeroProtocollo  where     ProtocoloID=@idProtocollo ";
           
            cmdSql2.CommandText = sqlQuery;
            SqlParameter par =new SqlParameter("@idProtocollo", par_ProtocoloID);
            par.SqlDbType = SqlDbType.Int;
            cmdSql2.Parameters.Add(par);
            SqlParameter par2 =new SqlParameter("@NumeroProtocollo", numeroProtocollo);
            par2.SqlDbType = SqlDbType.Int;
            cmdSql2.Parameters.Add(par2);
            cmds.AddCommand(cmdSql2);
            TnetSql.ExecuteTransaction(cmds);
            string sqlQErr = "";
            LOG_ATTIVITA_BUSINESSFILE.LogAttivita(codDitta, _login,
                       LOG_TIPO_OPERAZIONE.MODIFICA_PROTOCOLLO_DOCUMENTO, "OPERAZIONE EFFETTUTA", TnetSql.GetSqlQuery(cmdSql2), "UpdateProtocollo", ref sqlQErr);
        }
        /// <summary>
        /// Writes number, type and series onto the document row and raises the protocol counter,
        /// both in one transaction. Only the counter update is logged.
        /// </summary>
        public static void UpdateProtocollo(int idDocumento, int iCodiceCategoria,int par_ProtocoloID ,int numeroProtocollo, string tipoProtocollo, string serieProtocollo, string codDitta, string _login)
        {           

            TnetSqlCommandCollection cmds = new TnetSqlCommandCollection();
            
            ClsStrutture.Prefisso prefisso = ClsStrutture.Prefisso.Categoria;

            TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(iCodiceCategoria);
            SqlCommand cmdSql = new SqlCommand();
            string sqlQuery = @" update  [" + prefisso.ToString() + testataProspettiva.Descrizione + @"]  set [Numero Protocollo]=@NumeroProtocollo ,"+
                                @"     [Tipo Protocollo]=@TipoProtocollo ,     [Serie Protocollo]=@SerieProtocollo "+
                @" where     [CodiceDitta]=@codditta and   [IdCampo]=@idCampo ";
            cmdSql.CommandText = sqlQuery;
            SqlParameter par =new SqlParameter("@NumeroProtocollo", numeroProtocollo);
            par.SqlDbType = SqlDbType.Int;
            cmdSql.Parameters.Add(par);
            SqlParameter par1 =new SqlParameter("@TipoProtocollo", tipoProtocollo);
            par1.SqlDbType = SqlDbType.NVarChar;
            cmdSql.Parameters.Add(par1);
            SqlParameter par2 =new SqlParameter("@SerieProtocollo", serieProtocollo);
            par2.SqlDbType = SqlDbType.NVarChar;
            cmdSql.Parameters.Add(par2);
            SqlParameter par3 =new SqlParameter("@codditta", codDitta);
            par3.SqlDbType = SqlDbType.NVarChar;
            cmdSql.Parameters.Add(par3);
            SqlParameter par4 =new SqlParameter("@idCampo", idDocumento);
            par4.SqlDbType = SqlDbType.Int;
            cmdSql.Parameters.Add(par4);
            cmds.AddCommand(cmdSql);
            SqlCommand cmdSql2 = new SqlCommand();
            // The counter only moves up. Example: with the counter at 10, a new number of 7 leaves
            // it at 10, and 12 sets it to 12.
            sqlQuery = " update Protocollo set [NumeroProtocollo]=@NumeroProtocollo  where     ProtocoloID=@idProtocollo"+
                " and NumeroProtocollo<@NumeroProtocollo";
            cmdSql2.CommandText = sqlQuery;
            SqlParameter par7 =new SqlParameter("@idProtocollo", par_ProtocoloID);
            par7.SqlDbType = SqlDbType.Int;
            cmdSql2.Parameters.Add(par7);
            SqlParameter par8 =new SqlParameter("@NumeroProtocollo", numeroProtocollo);
            par8.SqlDbType = SqlDbType.Int;
            cmdSql2.Parameters.Add(par8);
            cmds.AddCommand(cmdSql2);
            TnetSql.ExecuteTransaction(cmds);
            string sqlQErr = "";
            LOG_ATTIVITA_BUSINESSFILE.LogAttivita(codDitta, _login,
                       LOG_TIPO_OPERAZIONE.MODIFICA_PROTOCOLLO_DOCUMENTO, "OPERAZIONE EFFETTUTA", TnetSql.GetSqlQuery(cmdSql2), "UpdateProtocollo", ref sqlQErr);
        }
        /// <summary>
        /// Inserts a category row and may give it the next protocol number. After the commit, it
        /// checks uniqueness and deletes the row again if the check fails or finds a duplicate.
        /// Returns false with Errore set in those cases or on an exception.
        /// </summary>
        public static bool InsertTabDinamicaCategorie(int iProgressivo, int iCodice, List<ClsValoriCorpoCategoria> lstValori
            , int par_ProtocoloID, bool bUpdate, ref string Errore)
        {
            TnetSqlCommandCollection cmds = new TnetSqlCommandCollection();
            SqlCommand cmdSql = GetInsertCommandCategorie(iProgressivo, iCodice, lstValori);
            cmds.AddCommand(cmdSql);
            bool procedi = true;
            ClsStrutture.Prefisso prefisso = ClsStrutture.Prefisso.Categoria;
            TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(iCodice);
            // This lookup runs outside the try block. If no value is named CodiceDitta, Find
            // returns null and reading Valore throws to the caller.
            string codDitta = lstValori.Find(c => c.RecordStutturaProspettive.Nome.Equals(ClsStrutture.CampiBase.CodiceDitta.ToString())).Valore;
            if (par_ProtocoloID > 0)
            {
                // On a versioned category, a row that already has a protocol number above 0 and a
                // revision above 0 is not renumbered. Example: number 15 with revision 1 keeps 15,
                // and revision 0 gets a new number.
                if (testataProspettiva.Versioning.Trim().ToLower() == ClsStrutture.Versioning.S.ToString().ToLower())
                {
                    string numerop=lstValori.Find(c => c.RecordStutturaProspettive.Nome.Equals("Numero Protocollo")).Valore;
                    int numeropnr = 0;
                    int.TryParse(numerop, out numeropnr);
                    if (numeropnr > 0)
                    {
                        string numeror = lstValori.Find(c => c.RecordStutturaProspettive.Nome.Equals("Numero Revisione")).Valore;
                        int numerornr = 0;
                        int.TryParse(numeror, out numerornr);
                        if (numerornr > 0)
                        {
                            //Esiste un protocollo, ma anche una revisione superiore alla uno quindi non va aggiornato
                            procedi = false;
                        }
                    }
                }
               
                    if(procedi)
                    {                                     
                    string idCampo = lstValori.Find(c => c.RecordStutturaProspettive.Nome.Equals(ClsStrutture.CampiBase.IdCampo.ToString())).Valore;
                    SqlCommand cmdSql2 = new SqlCommand();
                    // One batch takes the next number and writes it to both the document and the
                    // counter. Example: a highest NumeroProtocollo of 41 gives 42, and a protocol
                    // with no row gives 1. It commits in the same transaction as the insert.
                    string sqlQuery = @" declare @numProt as int   select  @numProt=isnull(max(NumeroProtocollo),0)+1    from Protocollo where ProtocoloID=@idProtocollo"+
                        " update  [" + prefisso.ToString() + testataProspettiva.Descrizione + @"]  set [Numero Protocollo]=@numProt "+
                        @" where     [CodiceDitta]=@codditta and   [IdCampo]=@idCampo "+
                        " update Protocollo set [NumeroProtocollo]=@numProt  where     ProtocoloID=@idProtocollo";
                    cmdSql2.CommandText = sqlQuery;
                    SqlParameter par7 =new SqlParameter("@idProtocollo", par_ProtocoloID);
                    par7.SqlDbType = SqlDbType.Int;
                    cmdSql2.Parameters.Add(par7);
                    SqlParameter par8 =new SqlParameter("@idCampo", idCampo);
                    par8.SqlDbType = SqlDbType.Int;
                    cmdSql2.Parameters.Add(par8);
                    SqlParameter par9 =new SqlParameter("@codditta", codDitta);
                    par9.SqlDbType = SqlDbType.NVarChar;
                    cmdSql2.Parameters.Add(par9);
                    cmds.AddCommand(cmdSql2);                 

                }




            }
            try
            {
                TnetSql.ExecuteTransaction(cmds);
                // The check runs only after commit, so the new row is already stored. iProgressivo
                // is passed as the document id and excludes that row from the duplicate search.
                if (par_ProtocoloID > 0 & procedi)
                {
                    bool TrovatoDuplicato = false;
                    bool cancella = false;
                    // A false result means the protocol or the document number could not be found.
                    // The row is removed as for a duplicate.
                    if (!ControlloUnivocitaProtocollo(par_ProtocoloID, codDitta, iCodice, iProgressivo, bUpdate, ref TrovatoDuplicato, null, ref Errore))
                    {
                        //Problemi di connesione o protocollo non trovato
                        cancella = true;
                    }
                    else
                    {
                        if (TrovatoDuplicato)
                        {
                            cancella = true;
                            Errore = "Numero protocollo duplicato.";
                        }
                    }
                    if (cancella)
                    {
                        string idCampo = lstValori.Find(c => c.RecordStutturaProspettive.Nome.Equals(ClsStrutture.CampiBase.IdCampo.ToString())).Valore;
                        SqlCommand cmdDelete = new SqlCommand();
                        cmdDelete.CommandText = @" delete  [" + prefisso.ToString() + testataProspettiva.Descrizione + @"]  where     [CodiceDitta]=@codditta and   [IdCampo]=@idCampo ";
                        // A null company code or IdCampo is sent as DBNull, not as a null
                        // reference.
                        SqlParameter parDel1 = new SqlParameter("@codditta", (object)codDitta ?? DBNull.Value);
                        parDel1.SqlDbType = SqlDbType.NVarChar;
                        cmdDelete.Parameters.Add(parDel1);
                        SqlParameter parDel2 = new SqlParameter("@idCampo", (object)idCampo ?? DBNull.Value);
                        parDel2.SqlDbType = SqlDbType.Int;
                        cmdDelete.Parameters.Add(parDel2);
                        TnetSql.ExecuteNonQuery(cmdDelete);
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }
    }
}
