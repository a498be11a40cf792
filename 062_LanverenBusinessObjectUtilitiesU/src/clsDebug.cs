/*
 * Provides optional file logging of SQL text, switched on by a BF_Debug.txt file next to the
 * assembly. SetAttivaDebug reads that file and sets static flags and log paths shared across the
 * process. ScriviLogQuery checks those fields on every call and appends each query to as many as
 * three files. Until SetAttivaDebug finds a matching line, all flags are false and no query is
 * written. ScriviLogActiveDirectory and ScriviLog write without checking any flag.
 */
using System;
using System.IO;
using System.Reflection;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    public static class ClsDebug
    {
        /// <summary>
        /// These fields are public and static, shared by every caller. SetAttivaDebug only sets
        /// flags to true outside its catch block, so calling it again never turns logging off.
        /// </summary>
        public static bool bAttivaDebugSQL = false;
        public static bool bAttivaDebugSQLBusSalvataggio = false;
        public static bool bAttivaDebugSQLBusTabella = false;
        public static string NomeFileBusTabella = "";
        public static string NomeTabellaLog = "";
        public static string NomeFileBusSalvataggio = "";
        public static string NomeFile = "";
        public static string NomeFileNotifiche = "";
        public static void SetAttivaDebug()
        {


            try
            {
                // All log paths are built from the assembly's folder, not the current working
                // directory.
                string pathSence = Assembly.GetExecutingAssembly().Location;
                pathSence = Path.GetDirectoryName(pathSence);
                string sencehomepath = pathSence;

                pathSence = Path.Combine(pathSence, "BF_Debug.txt");
                if (File.Exists(pathSence))
                {
                    StreamReader ffile = new StreamReader(pathSence);
                    string line = "";
                    while ((line = ffile.ReadLine()) != null)
                    {
                        //controllo se devo attivare il Log del database in generale
                        if (!string.IsNullOrEmpty(line) && line == "SQL:S")
                        {
                            // This branch matches only a line that is exactly SQL:S. The file goes
                            // in a Log subfolder that must already exist; otherwise creating the
                            // file throws and the catch below disables general logging.
                            NomeFile = Path.Combine(sencehomepath, "Log", "LogSqlExecute.txt");
                            if (!(File.Exists(NomeFile)))
                            {
                                System.IO.FileStream f = new System.IO.FileStream(NomeFile, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite);
                                f.Close();
                            }
                            bAttivaDebugSQL = true;
                        }

                        //controllo se devo attivare il Log del database per Bus_Salvataggio
                        if (!string.IsNullOrEmpty(line) && line == "SQL_BUS:S")
                        {
                            NomeFileBusSalvataggio = Path.Combine(sencehomepath, "Log", "LogSqlExecuteBusSalvataggio.txt");
                            if (!(File.Exists(NomeFileBusSalvataggio)))
                            {
                                System.IO.FileStream f = new System.IO.FileStream(NomeFileBusSalvataggio, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite);
                                f.Close();
                            }
                            // This also sets the general flag, but general logging writes only
                            // when NomeFile is non-empty. A file containing just SQL_BUS:S
                            // therefore produces only the Bus_Salvataggio log.
                            bAttivaDebugSQL = true;
                            bAttivaDebugSQLBusSalvataggio = true;
                        }

                        //controllo se devo attivare il Log del database per una tabella specifica
                        if (!string.IsNullOrEmpty(line) && line.Contains("SQL_BUS_TAB:S#"))
                        {
                            // Example: the line "SQL_BUS_TAB:S#Clienti" splits into
                            // ["SQL_BUS_TAB:S", "Clienti"], giving LogSqlExecute_Clienti.txt and
                            // the table filter Clienti. Any text after a second # is ignored, and
                            // a later table line replaces an earlier one.
                            string[] strTab = line.Split('#');
                            if (strTab.Length > 1)
                            {
                                NomeFileBusTabella = Path.Combine(sencehomepath, "Log", "LogSqlExecute_" + strTab[1] + ".txt");
                                // The filter is trimmed, but the file name above uses the
                                // untrimmed part, so "#Clienti " still matches queries on Clienti
                                // while the file name keeps the space.
                                NomeTabellaLog = strTab[1].Trim();
                                if (!(File.Exists(NomeFileBusTabella)))
                                {
                                    System.IO.FileStream f = new System.IO.FileStream(NomeFileBusTabella, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite);
                                    f.Close();
                                }
                                bAttivaDebugSQL = true;
                                bAttivaDebugSQLBusTabella = true;
                            }
                        }

                    }
                }
            }
            catch (Exception)
            {
                // Any failure while reading or creating files disables only general logging. The
                // Bus_Salvataggio and table flags keep whatever was set before the error.
                NomeFile = "";
                bAttivaDebugSQL = false;
            }
        }


        public static void ScriviLogQuery(string sql)
        {
            ScriviLogQuery(sql, "");
        }
        /// <summary>
        /// One query can be appended to all three files. Each entry holds a DATABASE line when DB
        /// is non-empty, then the SQL, then a dashed separator. Matching on BUS_Salvataggio and on
        /// the table name is a case-sensitive substring search.
        /// </summary>
        public static void ScriviLogQuery(string sql, string DB)
        {
            // All errors, including a null sql, are swallowed here, so logging never interrupts
            // the caller.
            try
            {
                if (bAttivaDebugSQLBusSalvataggio && NomeFileBusSalvataggio != "" && sql.Contains("BUS_Salvataggio"))
                {
                    StreamWriter standardOutput = new StreamWriter(NomeFileBusSalvataggio, true);
                    if (DB != string.Empty)
                        standardOutput.WriteLine("DATABASE:" + DB);
                    standardOutput.WriteLine(sql);
                    standardOutput.WriteLine("--------------------------------");
                    standardOutput.Flush();
                    standardOutput.Close();
                }

                if (bAttivaDebugSQLBusTabella && NomeFileBusTabella != "" && NomeTabellaLog != "" && sql.Contains(NomeTabellaLog))
                {
                    StreamWriter standardOutput = new StreamWriter(NomeFileBusTabella, true);
                    if (DB != string.Empty)
                        standardOutput.WriteLine("DATABASE:" + DB);
                    standardOutput.WriteLine(sql);
                    standardOutput.WriteLine("--------------------------------");
                    standardOutput.Flush();
                    standardOutput.Close();
                }

                if (bAttivaDebugSQL && NomeFile != "")
                {
                    StreamWriter standardOutput = new StreamWriter(NomeFile, true);
                    if (DB != string.Empty)
                        standardOutput.WriteLine("DATABASE:" + DB);
                    standardOutput.WriteLine(sql);
                    standardOutput.WriteLine("--------------------------------");
                    standardOutput.Flush();
                    standardOutput.Close();
                }
            }
            catch
            { }
        }


        /// <summary>
        /// Writes whatever the debug flags say, to DB_DEBUG_AD.txt beside the assembly, and stamps
        /// each entry with the time of day only, not the date.
        /// </summary>
        public static void ScriviLogActiveDirectory(string sLog)
        {
            try
            {
                string pathName = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "DB_DEBUG_AD.txt");
                if (!(File.Exists(pathName)))
                {
                    FileStream f = new FileStream(pathName, FileMode.Create, FileAccess.ReadWrite);
                    f.Close();
                }
                System.IO.StreamWriter standardOutput = new System.IO.StreamWriter(pathName, true);
                standardOutput.WriteLine("--------------------------------");
                standardOutput.WriteLine(DateTime.Now.ToLongTimeString());
                standardOutput.WriteLine(sLog);
                standardOutput.WriteLine("--------------------------------");
                standardOutput.Flush();
                standardOutput.Close();
            }
            catch
            { }
        }

        /// <summary>
        /// Unlike the other writers, this method has no try/catch, so an invalid path or I/O error
        /// reaches the caller.
        /// </summary>
        public static void ScriviLog(string PathFile, string log)
        {
            if (!(File.Exists(PathFile)))
            {
                FileStream f = new FileStream(PathFile, FileMode.Create, FileAccess.ReadWrite);
                f.Close();
            }
            System.IO.StreamWriter standardOutput = new System.IO.StreamWriter(PathFile, true);
            standardOutput.WriteLine(log);
            standardOutput.WriteLine("----------------------------------------------------------------");
            standardOutput.Flush();
            standardOutput.Close();

        }

    }
}
