/*
 * Lists file records for a set of customers within a date range and company code. The caller
 * supplies the table and column names, which are spliced into one SELECT statement.
 * TnetSql.ExecuteReader runs that statement, and an empty result comes back as null rather than an
 * empty table.
 */
using System;
using System.Data.SqlClient;
using System.IO;
using AccessoDB;
using System.Data;


namespace AccessoDB.Personalizzazioni
{
    public class HH_Clienti_GetDoc
    {


        /// <summary>
        /// Column and table names go into the SQL text as given, and listaClienti goes inside IN
        /// (...) unchanged, so it must already be a comma-separated list of SQL literals such as
        /// 'C01','C02'.
        /// </summary>
        public static DataTable GetListaFile(string campoNomeFile,
                                             string campoCodiceDitta,
                                             string nomeTabella,
                                             string campoCodCliente,
                                             string campoData,
                                             string campoAnno,
                                             string campoSerie,
                                             string campoNumero,
                                             string listaClienti,
                                             DateTime daData,
                                             DateTime aData,
                                             string CodiceDitta)
        {

         // Dates are written as dd/MM/yyyy with the invariant culture and parsed with CONVERT
         // style 103, so the 5th of March becomes 05/03 whatever the server language is. BETWEEN
         // includes both ends, but the time of day is dropped. A null company code becomes '' and
         // any single quote is doubled.
         DataTable ListaFile = TnetSql.ExecuteReader( " SELECT " + campoNomeFile + " AS [File], " +
                                                       "[" + campoCodCliente + "] AS Cliente, " +
                                                       "[" + campoData + "] AS Data, " +
                                                       "[" + campoAnno + "] AS Anno, " +
                                                       "[" + campoSerie + "] AS Serie, " +
                                                       "[" + campoNumero + "] AS Numero  " +
                                                       "FROM [" + nomeTabella + "] " +
                                                       " WHERE [" + campoCodCliente + "] IN (" + listaClienti + ") " +
                                                       " AND [" + campoData + "] BETWEEN CONVERT(datetime,'" + daData.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) + "',103) AND CONVERT(datetime,'" + aData.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) + "',103) " +
                                                       " AND " + campoCodiceDitta + "='" + (CodiceDitta ?? "").Replace("'", "''") + "'");

            // An empty result is returned as null, not as an empty table.
            if (ListaFile.Rows.Count > 0)
            {
                return ListaFile;
            }

            return null;
        }



    }
}
