/*
 * Decides whether an installation folder lags behind an update archive by comparing integer
 * counters kept in a same-named text file in each folder. IsBusinessFileAggiornato reads the
 * archive folder path from a second text file in the installation folder. It then calls
 * VerificaFileTxt once per folder to parse each counter. It reports "not updated" only when both
 * counters parse and the archive value is larger; any missing path, file or valid number counts as
 * updated.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;

namespace Lanveren.BusinessObject.Utilities
{
    public static class ClsControlloAggiornamento
    {

        /// <summary>
        /// Used as the Directory.GetFiles search pattern; the counter is read from the first line
        /// of the matching file.
        /// </summary>
        private const string NOME_FILE_AGGIORNAMENTI = "VELTADEXAggNumber.txt";

        /// <summary>
        /// Sits in the installation folder; its first line, trimmed, is taken as the archive folder
        /// path.
        /// </summary>
        private const string NOME_FILE_PATHAGGIORNAMENTI = "VELTADEXPathAggiornamenti.txt";



        // ------------------------------------------------
        // FUNZIONI PRIVATE
        // ------------------------------------------------

        // VERIFICA FILE TEXT 
        private static bool VerificaFileTxt(String[] pathFile , string pathFolder , ref int valoreFile , out string err)
        {

            err = null;
            // Reset first, so every failure path leaves valoreFile at 0 with err describing the
            // cause.
            valoreFile = 0;

            try
            {

                // pathFile is a GetFiles result for one folder, and exactly one match is required.
                if (pathFile.Length == 0)
                {
                    // non ci sono file 
                    err = String.Format("Nella cartella {0} non è stato trovato il file {1}", pathFolder, NOME_FILE_AGGIORNAMENTI);
                    return false;
                }

                if (pathFile.Length > 1)
                {
                    // ci sono più file 
                    err = String.Format("Nella cartella {0} è stato trovato più di un file che corrisponde al pattern {1}", pathFolder, NOME_FILE_AGGIORNAMENTI);
                    return false;
                }


                // esiste un solo file 
                var righeFile = File.ReadAllLines(pathFile[0]);

                if (righeFile.Length == 0)
                {
                    err = String.Format("Il file {0} è vuoto", NOME_FILE_AGGIORNAMENTI);
                    return false;
                }

                // Only the first line is parsed: "42" gives 42, while "4.2" or "abc" fails.
                if (!int.TryParse(righeFile[0], out valoreFile))
                {
                    err = String.Format("Nel file {0} non è presente un valore numerico valido", NOME_FILE_AGGIORNAMENTI);
                    return false;
                }

                return true;
            }
            catch (Exception e)
            {

                // errore generico 
                err = e.ToString();

            }

            // Reached only after an exception, with err holding its text.
            return false;
        }



        private static string GetPathApplicazione()
        {

            string returnPath;

            String path = Assembly.GetExecutingAssembly().Location;
            var percorsoApp = path.Split('\\');
            var nomeFile = percorsoApp[percorsoApp.Count() - 1];
            // Cuts off the text after the last backslash and keeps the trailing separator, e.g.
            // C:\App\x.dll gives C:\App\.
            returnPath = path.Substring(0, path.Length - nomeFile.Length);

            return returnPath;
        }

        private static String GetPathAggiornamento(string strPathInstallazione)
        {
            // Returns an empty string rather than null, so the caller can Trim the result.
            if (string.IsNullOrWhiteSpace(strPathInstallazione) || !Directory.Exists(strPathInstallazione))
            {
                return "";
            }

            var fileList = Directory.GetFiles(strPathInstallazione, NOME_FILE_PATHAGGIORNAMENTI);
            if (fileList.Length == 0)
            {
                return "";
            }

            // Only the first match is read.
            var righeFile = File.ReadAllLines(fileList[0]);

            if (righeFile.Length == 0)
            {
                return "";
            }

            return righeFile[0].Trim();
        }

        // VERIFICA SE IL BUSINESS DEL FILE È AGGIORNATO
        public static bool IsBusinessFileAggiornato(string percorsoInstallazione)
        {

            string pathArchivio = "";
            int valoreAggiornato = 0;
            int valoreInstallazione = 0;
            string err = "";

            pathArchivio = GetPathAggiornamento(percorsoInstallazione);

            // A blank installation or archive path skips the comparison and counts as updated.
            if (percorsoInstallazione.Trim() == "" || pathArchivio.Trim() == "")
            {
                return true;
            }

            // The conditions short-circuit left to right, archive before installation. With
            // archive 5 and installation 3 the result is false; with equal values, or if either
            // read fails, it is true.
            if (Directory.Exists(percorsoInstallazione) && Directory.Exists(pathArchivio) && VerificaFileTxt(Directory.GetFiles(pathArchivio, NOME_FILE_AGGIORNAMENTI), pathArchivio, ref valoreAggiornato, out err) && VerificaFileTxt(Directory.GetFiles(percorsoInstallazione, NOME_FILE_AGGIORNAMENTI), percorsoInstallazione, ref valoreInstallazione, out err) && valoreAggiornato > valoreInstallazione)
            {
                return false;
            }

            return true;
        }
    }
}
