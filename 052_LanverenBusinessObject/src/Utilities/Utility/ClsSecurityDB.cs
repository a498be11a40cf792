using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Parametri di connessione al database (file AccessoDb.ini nella cartella del programma) e
    /// esecuzione degli script sul database.
    /// </summary>
    public static class ClsSecurityDB
    {
        public const string NOME_FILE_PARAMETRI = "AccessoDb.ini";
        private const string SEZIONE = "[AccessoDb]";

        private static bool _parametriLetti;
        private static string _tipoDb = "";
        private static string _nomeServer = "";
        private static string _nomeDb = "";
        private static string _utenteDb = "";
        private static string _passwordDb = "";

        /// <summary>
        /// Cartella del programma, con il separatore finale (i chiamanti vi accodano il nome del file).
        /// </summary>
        public static string PATH_APPLICAZIONE
        {
            get
            {
                string path = AppDomain.CurrentDomain.BaseDirectory;
                if (!path.EndsWith(Path.DirectorySeparatorChar.ToString()))
                    path += Path.DirectorySeparatorChar;
                return path;
            }
        }

        public static string PathFileParametri
        {
            get { return Path.Combine(PATH_APPLICAZIONE, NOME_FILE_PARAMETRI); }
        }

        /// <summary>
        /// Restituisce i parametri in uso; alla prima chiamata li legge dal file AccessoDb.ini.
        /// </summary>
        public static bool GetParametriConnectionString(out string tipoDB, out string NomeServer, out string NomeDb, out string UtenteDb, out string passwordDb)
        {
            if (!_parametriLetti)
            {
                string t = "", s = "", d = "", u = "", p = "";
                if (LeggiFileParametri(ref t, ref s, ref d, ref u, ref p))
                {
                    ImpostaInMemoria(t, s, d, u, p);
                }
            }
            tipoDB = _tipoDb;
            NomeServer = _nomeServer;
            NomeDb = _nomeDb;
            UtenteDb = _utenteDb;
            passwordDb = _passwordDb;
            return _parametriLetti;
        }

        /// <summary>
        /// Salva i parametri nel file AccessoDb.ini e li rende quelli in uso.
        /// </summary>
        public static bool SetParametriConnectionString(string tipoDB, string NomeServer, string NomeDb, string UtenteDb, string passwordDb, string TipoDb)
        {
            try
            {
                if (!ScriviFileParametri(tipoDB, NomeServer, NomeDb, UtenteDb, passwordDb))
                    return false;
                ImpostaInMemoria(tipoDB, NomeServer, NomeDb, UtenteDb, passwordDb);
                TnetSql.ResetStringaConnessione();
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetParametriConnectionString");
                return false;
            }
        }

        /// <summary>
        /// Rilegge il file AccessoDb.ini; false se il file manca o non è leggibile.
        /// </summary>
        public static bool EseguiLetturaParametriConnessione(ref string tipoDB, ref string NomeServer, ref string NomeDb, ref string UtenteDb, ref string passwordDb)
        {
            string t = "", s = "", d = "", u = "", p = "";
            if (!LeggiFileParametri(ref t, ref s, ref d, ref u, ref p))
                return false;
            ImpostaInMemoria(t, s, d, u, p);
            tipoDB = t;
            NomeServer = s;
            NomeDb = d;
            UtenteDb = u;
            passwordDb = p;
            return true;
        }

        public static void SetDbBackUp(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb)
        {
            TnetSql.SetConnessioneBackUp(nomeServer, nomeDb, utente, pwd, tipoDb);
        }

        public static void ResetDbBackUp()
        {
            TnetSql.ResetConnessioneBackUp();
        }

        /// <summary>
        /// Crea il database sul server (collegandosi al database master).
        /// </summary>
        public static bool CreaNuovoDatabase(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb, bool bMemorizzafileIni, out string errore)
        {
            errore = string.Empty;
            try
            {
                using (SqlConnection cn = new SqlConnection(TnetSql.GetStringaConnessione(tipoDb ?? "", nomeServer, "master", utente, pwd)))
                {
                    cn.Open();
                    using (SqlCommand cmd = new SqlCommand("CREATE DATABASE " + Delimita(nomeDb), cn))
                    {
                        cmd.ExecuteNonQuery();
                    }
                }
                // The caller's test of the not yet existing database left its pool in the blocking
                // period after the failed login: a new pool lets the script open the new database.
                SqlConnection.ClearAllPools();
                if (bMemorizzafileIni && !ScriviFileParametri(tipoDb, nomeServer, nomeDb, utente, pwd))
                {
                    errore = "Impossibile scrivere il file " + PathFileParametri;
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Esegue sul database il file di script; il file è diviso in blocchi dalle righe "GO".
        /// </summary>
        public static bool EseguiScriptSuDatabase(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb, string pathFile, bool bMemorizzafileIni, out string errore)
        {
            errore = string.Empty;
            string blocco = string.Empty;
            try
            {
                List<string> blocchi = DividiScript(File.ReadAllText(pathFile));
                using (SqlConnection cn = new SqlConnection(TnetSql.GetStringaConnessione(tipoDb ?? "", nomeServer, nomeDb, utente, pwd)))
                {
                    cn.Open();
                    foreach (string b in blocchi)
                    {
                        blocco = b;
                        using (SqlCommand cmd = new SqlCommand(b, cn))
                        {
                            cmd.CommandTimeout = 0;
                            cmd.ExecuteNonQuery();
                        }
                    }
                }
                if (bMemorizzafileIni)
                {
                    if (!ScriviFileParametri(tipoDb, nomeServer, nomeDb, utente, pwd))
                    {
                        errore = "Impossibile scrivere il file " + PathFileParametri;
                        return false;
                    }
                    ImpostaInMemoria(tipoDb, nomeServer, nomeDb, utente, pwd);
                    TnetSql.ResetStringaConnessione();
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.Message + (blocco != string.Empty ? Environment.NewLine + "Sql: " + blocco : "");
                return false;
            }
        }

        /// <summary>
        /// Esegue, in una sola transazione, gli script letti dai file XML d'aggiornamento (nell'ordine
        /// dei file e, in ciascuno, del loro attributo "ordine"; ogni testo diviso sulle righe "GO")
        /// seguiti dai comandi aggiuntivi. Con bSimulazione tutto viene annullato alla fine.
        /// Gli errori finiscono in output; output vuoto significa che è andato tutto bene.
        /// </summary>
        public static void EseguiScriptSuDatabaseXML(List<queryXml> elencoScript, TnetSqlCommandCollection queryAggiuntive, bool bSimulazione, ref string output)
        {
            TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
            if (elencoScript != null)
            {
                // OrderBy is stable: scripts with the same ordine keep the order of their files.
                foreach (queryXml q in elencoScript.OrderBy(q => q.ordine))
                {
                    foreach (string blocco in DividiScript(q.query ?? ""))
                        coll.AddCommand(blocco);
                }
            }
            if (queryAggiuntive != null)
                coll.AddCommandColl(queryAggiuntive);

            if (coll.Count == 0)
                return;

            try
            {
                TnetSql.ExecuteTransaction(coll, bSimulazione);
            }
            catch (Exception ex)
            {
                output = output + ex.Message + Environment.NewLine;
            }
        }

        /// <summary>
        /// Porta le colonne char/varchar/text delle tabelle utente a nchar/nvarchar/ntext.
        /// listaConvertiti riceve una riga per colonna convertita (o non convertibile, con l'errore).
        /// </summary>
        public static bool EseguiConversioneCharToNvarCharSuDatabase(string nomeDb, ref string listaConvertiti)
        {
            bool bOk = true;
            SqlCommand cmd = new SqlCommand(@"SELECT c.TABLE_SCHEMA, c.TABLE_NAME, c.COLUMN_NAME, c.DATA_TYPE, c.CHARACTER_MAXIMUM_LENGTH, c.IS_NULLABLE
                FROM INFORMATION_SCHEMA.COLUMNS c
                INNER JOIN INFORMATION_SCHEMA.TABLES t ON t.TABLE_SCHEMA = c.TABLE_SCHEMA AND t.TABLE_NAME = c.TABLE_NAME
                WHERE t.TABLE_TYPE = @TipoTabella AND t.TABLE_CATALOG = @NomeDb AND c.DATA_TYPE IN (@Char, @VarChar, @Text)
                ORDER BY c.TABLE_NAME, c.ORDINAL_POSITION");
            cmd.Parameters.AddWithValue("@TipoTabella", "BASE TABLE");
            cmd.Parameters.AddWithValue("@NomeDb", nomeDb ?? "");
            cmd.Parameters.AddWithValue("@Char", "char");
            cmd.Parameters.AddWithValue("@VarChar", "varchar");
            cmd.Parameters.AddWithValue("@Text", "text");
            DataTable colonne = TnetSql.ExecuteReader(cmd);
            if (colonne == null)
                return false;

            StringBuilder sb = new StringBuilder();
            foreach (DataRow r in colonne.Rows)
            {
                string tabella = Delimita(r["TABLE_SCHEMA"].ToString()) + "." + Delimita(r["TABLE_NAME"].ToString());
                string colonna = r["COLUMN_NAME"].ToString();
                string tipo = r["DATA_TYPE"].ToString().ToLower();
                int lunghezza = r["CHARACTER_MAXIMUM_LENGTH"] == DBNull.Value ? 0 : Convert.ToInt32(r["CHARACTER_MAXIMUM_LENGTH"]);
                string nuovoTipo;
                if (tipo == "text")
                    nuovoTipo = "ntext";
                else
                    // nchar/nvarchar take at most 4000 characters; longer or max columns become max.
                    nuovoTipo = "n" + tipo + "(" + ((lunghezza <= 0 || lunghezza > 4000) ? (tipo == "char" ? "4000" : "max") : lunghezza.ToString()) + ")";
                string nullabile = r["IS_NULLABLE"].ToString() == "YES" ? " NULL" : " NOT NULL";
                try
                {
                    TnetSql.ExecuteNonQuery(new SqlCommand("ALTER TABLE " + tabella + " ALTER COLUMN " + Delimita(colonna) + " " + nuovoTipo + nullabile));
                    sb.AppendLine(r["TABLE_NAME"] + "." + colonna + " -> " + nuovoTipo);
                }
                catch (Exception ex)
                {
                    bOk = false;
                    sb.AppendLine(r["TABLE_NAME"] + "." + colonna + ": " + ex.Message);
                }
            }
            listaConvertiti = sb.ToString();
            return bOk;
        }

        /// <summary>
        /// Divide uno script nei blocchi separati dalle righe che contengono solo "GO".
        /// </summary>
        public static List<string> DividiScript(string script)
        {
            List<string> blocchi = new List<string>();
            foreach (string b in Regex.Split(script ?? "", @"^\s*GO\s*;?\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
            {
                if (b.Trim() != string.Empty)
                    blocchi.Add(b.Trim());
            }
            return blocchi;
        }

        private static string Delimita(string nome)
        {
            return "[" + (nome ?? "").Replace("]", "]]") + "]";
        }

        private static void ImpostaInMemoria(string tipoDB, string NomeServer, string NomeDb, string UtenteDb, string passwordDb)
        {
            _tipoDb = tipoDB ?? "";
            _nomeServer = NomeServer ?? "";
            _nomeDb = NomeDb ?? "";
            _utenteDb = UtenteDb ?? "";
            _passwordDb = passwordDb ?? "";
            _parametriLetti = true;
        }

        /// <summary>
        /// Il file ha la sezione [AccessoDb] e le righe chiave=valore TipoDb, Server, Database,
        /// Utente e Password (la password è scritta codificata con ClsCrypt).
        /// </summary>
        private static bool LeggiFileParametri(ref string tipoDB, ref string NomeServer, ref string NomeDb, ref string UtenteDb, ref string passwordDb)
        {
            try
            {
                if (!File.Exists(PathFileParametri))
                    return false;
                Dictionary<string, string> valori = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                foreach (string riga in File.ReadAllLines(PathFileParametri))
                {
                    int pos = riga.IndexOf('=');
                    if (pos > 0 && !riga.TrimStart().StartsWith(";"))
                        valori[riga.Substring(0, pos).Trim()] = riga.Substring(pos + 1);
                }
                string v;
                tipoDB = valori.TryGetValue("TipoDb", out v) ? v.Trim() : "";
                NomeServer = valori.TryGetValue("Server", out v) ? v.Trim() : "";
                NomeDb = valori.TryGetValue("Database", out v) ? v.Trim() : "";
                UtenteDb = valori.TryGetValue("Utente", out v) ? v.Trim() : "";
                string pwdCodificata = valori.TryGetValue("Password", out v) ? v : "";
                string pwd;
                if (!ClsCrypt.Decrypt(pwdCodificata, out pwd, false))
                    return false;
                passwordDb = pwd;
                return true;
            }
            catch
            {
                return false;
            }
        }

        private static bool ScriviFileParametri(string tipoDB, string NomeServer, string NomeDb, string UtenteDb, string passwordDb)
        {
            string pwdCodificata;
            if (!ClsCrypt.Crypta(passwordDb ?? "", out pwdCodificata, false))
                return false;
            StringBuilder sb = new StringBuilder();
            sb.AppendLine(SEZIONE);
            sb.AppendLine("TipoDb=" + (tipoDB ?? ""));
            sb.AppendLine("Server=" + (NomeServer ?? ""));
            sb.AppendLine("Database=" + (NomeDb ?? ""));
            sb.AppendLine("Utente=" + (UtenteDb ?? ""));
            sb.AppendLine("Password=" + pwdCodificata);
            File.WriteAllText(PathFileParametri, sb.ToString());
            return true;
        }
    }
}
