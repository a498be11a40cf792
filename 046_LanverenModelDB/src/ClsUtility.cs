using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.GestoreFramework;
using System.IO;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Data.SqlClient;
using System.Data;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Classe contenente i metodi che permettono di eseguire gli update script
    /// </summary>
    /// <remarks></remarks>
    public class ClsUtility : IDisposable
    {
        private TnetSqlCommandCollection keyValues = new TnetSqlCommandCollection();
        private List<string> strScriptSQLAzienda = new List<string>();

        /// <summary>
        /// Effettua l'hook degli update script
        /// </summary>
        /// <param name="err">stringa errore</param>
        /// <returns>ritorna false oppure true se esegue l'upgrade dell'azienda</returns>
        /// <remarks></remarks>
        public bool EseguiScriptSQL(out string err)
        {
            err = null;
            keyValues.Clear();
            // Stays 0 when Parametri has no rows or no VersioneCompDb column, so then every
            // "_azienda" script is selected.
            int VersioneCompAzienda = 0;
            List<string> list = new List<string>();
            Assembly assembly = null;
            try
            {
                using (SqlCommand cmdTemp = new SqlCommand())
                {
                    cmdTemp.CommandText = "select * from dbo.Parametri";
                    DataTable dt = TnetSql.ExecuteReader(cmdTemp);
                    DataColumnCollection columns = dt.Columns;
                    if (dt != null && dt.Rows.Count > 0 && columns.Contains("VersioneCompDb"))
                    {
                        VersioneCompAzienda = Convert.ToInt32(dt.Rows[0]["VersioneCompDb"]);
                    }
                }
                Parametri.GetVersione();
                assembly = Assembly.Load("Lanveren.BusinessFile.Accessodb");
                foreach (string name in assembly.GetManifestResourceNames())
                {
                    list.Add(name);
                }
                // List<string>.Sort compares whole names as strings, not numbers; the selected
                // scripts are ordered again by their version number before they run.
                list.Sort();
                for (int j = 0; j < list.Count; j++)
                {
                    string strPath = list.ToArray()[j].ToString();
                    if (strPath.EndsWith(".sql") && strPath.Contains("_azienda"))
                    {
                        // Mi prendo di questo nome di file la parte terminale che rappresenta la versione dell'update file
                        int pos = Convert.ToInt32(strPath.LastIndexOf("_")) + 1;

                        string strVersioneUpdate = strPath.Remove(0, pos);
                        pos = Convert.ToInt32(strVersioneUpdate.LastIndexOf("."));
                        // The version is the text between the last "_" and the last ".". For
                        // "Scripts.upd_azienda_12.sql" that gives "12.sql", then 12. A non-numeric
                        // part throws, and the catch below turns it into a false return.
                        int tmpVersione = Convert.ToInt32(strVersioneUpdate.Substring(0, pos));
                        // Only scripts strictly newer than the stored version are queued; one
                        // equal to it is skipped.
                        if (VersioneCompAzienda < tmpVersione)
                        {
                            // E' un update script da eseguire, quindi salvo il nome nella lista da eseguire
                            strScriptSQLAzienda.Add(strPath);
                        }
                    }
                }

                strScriptSQLAzienda.Sort((a, b) => VersioneScript(a).CompareTo(VersioneScript(b)));
                if (strScriptSQLAzienda.Count > 0)
                {
                    // Ho preso i file da eseguire
                    foreach (string currentFile in strScriptSQLAzienda)
                    {

                        Stream stream = assembly.GetManifestResourceStream(currentFile);
                        string strScritpSQL = new StreamReader(stream).ReadToEnd();
                        // Each file is split into GO batches. The empty pieces around each
                        // separator are dropped below.
                        string[] strBlocchiScript = SplitBloccoScript(strScritpSQL);
                        if (strBlocchiScript != null)
                        {
                            foreach (string item in strBlocchiScript)
                            {
                                if (!String.IsNullOrEmpty(item))
                                {
                                    // Mi carico in memoria i singoli comandi SQL contenuti nel file analizzato
                                    keyValues.AddCommand(item);
                                }
                            }
                        }
                    }
                }
                if (keyValues.Count > 0)
                {
                    TnetSql.ExecuteTransaction(keyValues);
                }

                return true;
            }
            catch (Exception ex)
            {
                // Any failure, including a bad file name or a failed batch, returns false with the
                // full exception text in err.
                err = ex.ToString();
            }

            return false;
        }
        /// <summary>
        ///  Verifica l'ultima data di aggiornamento
        /// </summary>
        /// <param name="err">stringa errore</param>
        /// <returns>ritorna true oppure false se bisogna o no aggiornare
        /// l'ultima data di aggiornamento</returns>
        /// <remarks></remarks>
        public bool VerificaDtUltimoPostInfo(out string err)
        {
            err = null;
            try
            {
                Parametri_Collection paramCollection = Parametri.GetAllCollection();

                // Se il primo parametro non ha l'ultima data aggiornamento
                // oppure questa non è quella odierna ritorno true per aggiornare
                if (paramCollection.Count > 0)
                {
                    // True when the first record is null, has no date, or its date is not today.
                    // An empty collection falls through to false.
                    if (paramCollection[0] == null || !paramCollection[0].DtUltimoPostInfo.HasValue || paramCollection[0].NN_DtUltimoPostInfo.Date != DateTime.Now.Date)
                    {
                        return true;
                    }
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }

            return false;
        }
        /// <summary>
        /// Aggiorna la data  di ultimo aggiornamento
        /// </summary>
        /// <param name="err">La stringa di errore che viene restituita in caso di problemi</param>
        /// <returns>Ritorna true oppure false se è stata o meno aggiornata
        /// la data di ultimo aggiornamento</returns>
        /// <remarks></remarks>
        public bool AggiornaDtUltimoPostInfo(out string err)
        {
            err = null;
            try
            {
                Parametri_Collection paramCollection = Parametri.GetAllCollection();

                if (paramCollection.Count > 0)
                {
                    // aggiorno l'ultima data aggiornamento
                    paramCollection[0].DtUltimoPostInfo = DateTime.Now.Date;
                    paramCollection[0].Save();
                    return true;
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }

            // Also reached when there are no Parametri records, with err left null.
            return false;
        }
        /// <summary>
        /// Splitta i blocchi di script da eseguire
        /// </summary>
        /// <param name="strBloccoScript">blocco script da eseguire</param>
        /// <returns>ritora null oppure un array di singoli scipt già splittati da eseguire</returns>
        /// <remarks></remarks>
        private string[] SplitBloccoScript(string strBloccoScript)
        {
            // GO counts only as a whole word with no letter or digit next to it. The match is
            // case-sensitive, so lowercase "go" does not split. It also matches GO inside string
            // literals or comments.
            string pattern = "(?<![\\w\\d])GO(?![\\w\\d])";
            try
            {
                return Regex.Split(strBloccoScript, pattern);
            }
            catch
            {

            }
            // Reached only if Regex.Split throws; the caller then skips the file.
            return null;
        }
        private static int VersioneScript(string strPath)
        {
            string strVersione = strPath.Remove(0, strPath.LastIndexOf("_") + 1);
            return Convert.ToInt32(strVersione.Substring(0, strVersione.LastIndexOf(".")));
        }
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }
    }

}
