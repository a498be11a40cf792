/*
 * Drives update checks and downloads for a tray form. Settings are key=value lines that GetSetting
 * re-reads from the config file on every call. Local checks compare the first-line integer of the
 * counter file in the shared update folder with the one beside the program, and online checks
 * fetch the same counters from the address in url_aggiornamenti. Checks report failure through a
 * bool result and an MsgErr text rather than by throwing. Downloads go through Scarica, which
 * raises the static progress events around each WebClient transfer. ElaboraAggiornamentoComponenti
 * then unpacks the components zip and fetches its counter, so a later online check treats the
 * components as current.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Net;
using System.Reflection;

using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.BusinessObject
{
    /// <summary>
    /// The work behind the BF LIVE tray form (FormParametri): its settings (BFLive.config beside the
    /// program, key=value lines), the local update check against the shared update folder
    /// (VELTADEXPathAggiornamenti.txt and the VELTADEXAggNumber.txt counters, as ClsFramework keeps them),
    /// the online check and downloads from the address in the setting "url_aggiornamenti"
    /// (VELTADEXAggNumber.txt, VELTADEXAggNumberComponenti.txt, BusinessFileSetup.exe, Componenti.zip)
    /// into the folders BFLive\Setup and BFLive\Componenti, and the progress events the form shows.
    /// </summary>
    public class BFLive : IDisposable
    {
        /// <summary>
        /// Signatures of the static progress events. Because the events are static, a handler
        /// attached once receives progress from every BFLive instance.
        /// </summary>
        public delegate void ProgressBarValueChangeHandler(int value);
        public delegate void ProgressBarValueMinMaxValueHandler(int min, int max);
        public delegate void ProgressBarVisibleHandler(bool value);
        public delegate void ProgressBarLabelTitleHandler(string value);

        /// <summary>
        /// These events are raised only by Scarica. Before the transfer it raises
        /// ProgressBarVisible(true), the file name as title and a 0–100 range. After a successful
        /// transfer it raises ProgressBarValueChange(100), and it raises ProgressBarVisible(false)
        /// in every case. No intermediate values are sent.
        /// </summary>
        public static event ProgressBarValueChangeHandler ProgressBarValueChange;
        public static event ProgressBarValueMinMaxValueHandler ProgressBarValueMinMaxValue;
        public static event ProgressBarVisibleHandler ProgressBarVisible;
        public static event ProgressBarLabelTitleHandler ProgressBarLabelTitle;

        /// <summary>
        /// These names are used both as local file names and as path segments appended to the
        /// online address. NOME_FILE_AGGIORNAMENTI is read in the shared folder, beside the
        /// program, in BFLive\Setup and online.
        /// </summary>
        private const string NOME_FILE_SETTING = "BFLive.config";
        private const string NOME_FILE_AGGIORNAMENTI = "VELTADEXAggNumber.txt";
        private const string NOME_FILE_PATHAGGIORNAMENTI = "VELTADEXPathAggiornamenti.txt";
        private const string NOME_FILE_AGGIORNAMENTI_COMP = "VELTADEXAggNumberComponenti.txt";
        private const string NOME_FILE_SETUP = "BusinessFileSetup.exe";
        private const string NOME_FILE_COMPONENTI = "Componenti.zip";
        /// <summary>
        /// The leading underscore is stripped by ScaricaAggiornamentoUI to form the destination
        /// name beside the program.
        /// </summary>
        private const string NOME_FILE_AGGIORNAPROGRAMMI = "_AggiornaProgrammi.exe";

        /// <summary>True while the form is shown: component installs then ask before they run.</summary>
        public bool GetWindowStateNormal { get; set; }

        /// <summary>
        /// Integer value of intervallo_min_aggiornamento. A missing file, a missing key or
        /// non-integer text all give 0.
        /// </summary>
        public int Setting_IntervalloMinAgg
        {
            get { int n; return int.TryParse(GetSetting("intervallo_min_aggiornamento"), out n) ? n : 0; }
        }

        /// <summary>
        /// bool.TryParse accepts true or false in any letter case. Anything else, or a missing key,
        /// reads as false. Every read reopens the settings file, so each Log call costs one file
        /// read.
        /// </summary>
        public bool Setting_AbilitaLog
        {
            get { bool b; return bool.TryParse(GetSetting("abilita_log"), out b) && b; }
        }

        /// <summary>
        /// Parsed like Setting_AbilitaLog: only a parsable true enables automatic component
        /// installs.
        /// </summary>
        public bool Setting_AbilitaInstallCompAuto
        {
            get { bool b; return bool.TryParse(GetSetting("abilita_install_componenti_auto"), out b) && b; }
        }

        /// <summary>
        /// Every other path here hangs off the framework's application folder: the config, the
        /// counter files, and the BFLive subfolders with their log, Setup and Componenti.
        /// </summary>
        private static string PathApplicazione
        {
            get { return ClsFramework.PATH_APPLICAZIONE; }
        }

        private static string CartellaRoot
        {
            get { return Path.Combine(PathApplicazione, "BFLive"); }
        }

        private static string CartellaSetup
        {
            get { return Path.Combine(CartellaRoot, "Setup"); }
        }

        private static string CartellaComponenti
        {
            get { return Path.Combine(CartellaRoot, "Componenti"); }
        }

        #region SETTING

        public string GetSetting(string chiave)
        {
            string file = Path.Combine(PathApplicazione, NOME_FILE_SETTING);
            if (!File.Exists(file)) return "";
            foreach (string riga in File.ReadAllLines(file))
            {
                int i = riga.IndexOf('=');
                if (i > 0 && riga.Substring(0, i).Trim() == chiave) return riga.Substring(i + 1).Trim();
            }
            return "";
        }

        /// <summary>
        /// Rewrites the whole file. Every line with a matching key is dropped, duplicates included,
        /// and one chiave=valore line is appended at the end. All other lines keep their order. If
        /// the file is missing, it is created with just the new line.
        /// </summary>
        public void SetSetting(string chiave, string valore)
        {
            string file = Path.Combine(PathApplicazione, NOME_FILE_SETTING);
            System.Collections.Generic.List<string> righe = new System.Collections.Generic.List<string>();
            if (File.Exists(file))
            {
                foreach (string riga in File.ReadAllLines(file))
                {
                    int i = riga.IndexOf('=');
                    if (!(i > 0 && riga.Substring(0, i).Trim() == chiave)) righe.Add(riga);
                }
            }
            righe.Add(chiave + "=" + valore);
            File.WriteAllLines(file, righe.ToArray());
        }

        #endregion

        public string LeggiParametriVersione()
        {
            Assembly a = Assembly.GetEntryAssembly() ?? Assembly.GetExecutingAssembly();
            return a.GetName().Version.ToString();
        }

        /// <summary>The Windows user is one that the users' table marks for BF Live (ClsBFLive).</summary>
        public bool IsBFLiveMaster()
        {
            // Returns true only when the master call itself returns true and also reports the user
            // as enabled. The call's error text is discarded.
            bool isAbilitato;
            string err;
            return ClsBFLive.EseguiAggiornamentoMaster(out isAbilitato, out err) && isAbilitato;
        }

        /// <summary>
        /// CreateDirectory also creates missing parents and does nothing for folders that already
        /// exist, so repeated calls are harmless. Creating Setup also creates the BFLive root.
        /// </summary>
        public bool CreaRootCartelle(out string MsgErr)
        {
            MsgErr = null;
            try
            {
                Directory.CreateDirectory(CartellaSetup);
                Directory.CreateDirectory(CartellaComponenti);
                return true;
            }
            catch (Exception ex)
            {
                MsgErr = ex.Message;
                return false;
            }
        }

        #region CONTROLLI

        /// <summary>
        /// Database, shared update folder and local folders are reachable.
        /// </summary>
        public bool Handshake(out string MsgErr)
        {
            // The checks run in order and stop at the first failure: SQL connection, then the
            // shared update folder, then the local folders. The folder path is only validated
            // here, not kept.
            MsgErr = null;
            if (!ClsFramework.TestConnessione())
            {
                MsgErr = "Attenzione! Non è stato possibile verificare la connessione al server SQL";
                return false;
            }
            string cartella;
            if (!LeggiCartellaAggiornamenti(out cartella, out MsgErr)) return false;
            return CreaRootCartelle(out MsgErr);
        }

        /// <summary>
        /// The online update address answers with its update number.
        /// </summary>
        public bool HandshakeOnline(out string MsgErr)
        {
            // Only the setup counter is fetched, and its number is dropped. Success means the
            // address answered with an integer on its first line.
            int n;
            return LeggiNumeroOnline(NOME_FILE_AGGIORNAMENTI, out n, out MsgErr);
        }

        /// <summary>
        /// ControllaUpdateLocale: automatic updates are enabled in the parameters; IsAggiornamentiLocali:
        /// the program is at the shared folder's update number or above.
        /// </summary>
        public bool ControllaAggiornamentiLocali(ref bool IsAggiornamentiLocali, ref bool ControllaUpdateLocale, ref string MsgErr)
        {
            // ClsFramework.ScriviCartellaAggiornamenti and AggiornamentiAutomaticiPermessi must
            // both return true; otherwise the method stops before touching any ref flag. When
            // automatic updates are not permitted, it returns true and leaves
            // IsAggiornamentiLocali unchanged. Callers should therefore read ControllaUpdateLocale
            // first.
            try
            {
                bool bPermessi;
                if (!ClsFramework.ScriviCartellaAggiornamenti() || !ClsFramework.AggiornamentiAutomaticiPermessi(out bPermessi))
                {
                    MsgErr = "Parametri degli aggiornamenti non leggibili";
                    return false;
                }
                ControllaUpdateLocale = bPermessi;
                if (!bPermessi) return true;

                string cartella;
                if (!LeggiCartellaAggiornamenti(out cartella, out MsgErr)) return false;
                int server, locale;
                if (!LeggiNumero(Path.Combine(cartella, NOME_FILE_AGGIORNAMENTI), out server, out MsgErr)) return false;
                if (!LeggiNumero(Path.Combine(PathApplicazione, NOME_FILE_AGGIORNAMENTI), out locale, out MsgErr)) return false;
                // The program counts as up to date when the local counter is at least the shared
                // one: server 12 and local 12 give true, server 13 and local 12 give false. A
                // missing or non-numeric counter on either side fails the whole check rather than
                // counting as behind.
                IsAggiornamentiLocali = locale >= server;
                Log("Controllo locale: server " + server + ", locale " + locale);
                return true;
            }
            catch (Exception ex)
            {
                MsgErr = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// ControllaUpdateOnLine: an online address is set; IsAggiornamentiLocali: the setup already downloaded
        /// is at the online number or above; IsAggiornamentiOnLine: the installed components are at the online
        /// components' number or above.
        /// </summary>
        public bool ControllaAggiornamentiOnline(ref bool IsAggiornamentiLocali, ref bool IsAggiornamentiOnLine, ref bool ControllaUpdateOnLine, ref string MsgErr)
        {
            // An empty or missing url_aggiornamenti is not an error. The method returns true with
            // ControllaUpdateOnLine false and the other flags untouched.
            ControllaUpdateOnLine = GetSetting("url_aggiornamenti") != "";
            if (!ControllaUpdateOnLine) return true;

            int setupOnline, compOnline, n;
            if (!LeggiNumeroOnline(NOME_FILE_AGGIORNAMENTI, out setupOnline, out MsgErr)) return false;
            if (!LeggiNumeroOnline(NOME_FILE_AGGIORNAMENTI_COMP, out compOnline, out MsgErr)) return false;
            string err;
            // Local read errors are swallowed. A counter that was never downloaded, or is not
            // numeric, makes the flag false, meaning "needs download", instead of failing the
            // check. Example: online setup 15 and Setup counter 14 give false. ScaricaSetupLocale
            // writes the setup counter, and ElaboraAggiornamentoComponenti writes the components
            // counter.
            IsAggiornamentiLocali = LeggiNumero(Path.Combine(CartellaSetup, NOME_FILE_AGGIORNAMENTI), out n, out err) && n >= setupOnline;
            IsAggiornamentiOnLine = LeggiNumero(Path.Combine(CartellaComponenti, NOME_FILE_AGGIORNAMENTI_COMP), out n, out err) && n >= compOnline;
            Log("Controllo online: setup " + setupOnline + ", componenti " + compOnline);
            return true;
        }

        /// <summary>
        /// For the forced download: IsAggiornamentiOnLine is true when the online setup can be had.
        /// </summary>
        public bool ControllaAggiornamentiOnline(out bool IsAggiornamentiLocali, out bool IsAggiornamentiOnLine, out string MsgErr)
        {
            // In this overload IsAggiornamentiLocali is always false and the return value equals
            // IsAggiornamentiOnLine. MsgErr holds the reason when the online counter could not be
            // read.
            IsAggiornamentiLocali = false;
            int n;
            IsAggiornamentiOnLine = LeggiNumeroOnline(NOME_FILE_AGGIORNAMENTI, out n, out MsgErr);
            return IsAggiornamentiOnLine;
        }

        public string LeggiReleaseSetupFormat()
        {
            // Each call makes a fresh HTTP request. An unreachable address or an invalid answer
            // gives "", and the error text is dropped.
            int n; string err;
            return LeggiNumeroOnline(NOME_FILE_AGGIORNAMENTI, out n, out err) ? n.ToString() : "";
        }

        public string LeggiReleaseCompFormat()
        {
            int n; string err;
            return LeggiNumeroOnline(NOME_FILE_AGGIORNAMENTI_COMP, out n, out err) ? n.ToString() : "";
        }

        #endregion

        #region DOWNLOAD

        public bool ScaricaSetupLocale(out string MsgErr)
        {
            // The counter is fetched only after the setup executable has downloaded, so a failed
            // setup leaves the old counter in place. The short-circuit && skips the second
            // download and keeps the first MsgErr.
            return Scarica(NOME_FILE_SETUP, CartellaSetup, out MsgErr)
                && Scarica(NOME_FILE_AGGIORNAMENTI, CartellaSetup, out MsgErr);
        }

        public bool ScaricaSetupComponentiLocale(ref string MsgErr)
        {
            // MsgErr is ref only to fit the caller. Scarica always overwrites it, with null on
            // success.
            return Scarica(NOME_FILE_COMPONENTI, CartellaComponenti, out MsgErr);
        }

        /// <summary>
        /// Unpacks the downloaded components into the program's folder and records their number.
        /// </summary>
        public bool ElaboraAggiornamentoComponenti(ref string MsgErr)
        {
            try
            {
                // Entries with an empty Name are folder entries and are skipped; the folders are
                // created from the file paths instead. Files are extracted relative to the
                // application folder and overwrite existing ones. The components counter is
                // downloaded only after every entry has been extracted. A failure part-way
                // therefore leaves the old counter, and the next online check still flags the
                // components as outdated.
                using (ZipArchive zip = ZipFile.OpenRead(Path.Combine(CartellaComponenti, NOME_FILE_COMPONENTI)))
                {
                    foreach (ZipArchiveEntry voce in zip.Entries)
                    {
                        if (voce.Name == "") continue;
                        string dest = Path.Combine(PathApplicazione, voce.FullName);
                        Directory.CreateDirectory(Path.GetDirectoryName(dest));
                        voce.ExtractToFile(dest, true);
                    }
                }
                return Scarica(NOME_FILE_AGGIORNAMENTI_COMP, CartellaComponenti, out MsgErr);
            }
            catch (Exception ex)
            {
                MsgErr = ex.Message;
                return false;
            }
        }

        public string LeggiNomeFileSetup(ref string MsgErr)
        {
            // Returns the expected path even when the file is absent. Callers must check MsgErr,
            // which is set only in that case and is never cleared.
            string file = Path.Combine(CartellaSetup, NOME_FILE_SETUP);
            if (!File.Exists(file)) MsgErr = "Setup non scaricato: " + file;
            return file;
        }

        /// <summary>
        /// The updater can't replace itself: its new copy (_AggiornaProgrammi.exe in the shared folder)
        /// is copied over AggiornaProgrammi.exe before it starts.
        /// </summary>
        public bool ScaricaAggiornamentoUI(out string MsgErr)
        {
            string cartella;
            // A missing new copy in the shared folder is not an error and returns true.
            // Substring(1) drops the leading underscore, so the copy overwrites
            // AggiornaProgrammi.exe beside the program.
            if (!LeggiCartellaAggiornamenti(out cartella, out MsgErr)) return false;
            string sorgente = Path.Combine(cartella, NOME_FILE_AGGIORNAPROGRAMMI);
            if (!File.Exists(sorgente)) return true;
            try
            {
                File.Copy(sorgente, Path.Combine(PathApplicazione, NOME_FILE_AGGIORNAPROGRAMMI.Substring(1)), true);
                return true;
            }
            catch (Exception ex)
            {
                MsgErr = ex.Message;
                return false;
            }
        }

        #endregion

        #region PRIVATE

        /// <summary>
        /// Only the trimmed first line of the path file counts. A missing file, an empty file or a
        /// blank first line gives the "not set" message. A path that Directory.Exists rejects,
        /// whether missing, unreachable or inaccessible, gives the second message.
        /// </summary>
        private bool LeggiCartellaAggiornamenti(out string cartella, out string MsgErr)
        {
            cartella = null;
            MsgErr = null;
            string file = Path.Combine(PathApplicazione, NOME_FILE_PATHAGGIORNAMENTI);
            if (File.Exists(file))
            {
                string[] righe = File.ReadAllLines(file);
                if (righe.Length > 0) cartella = righe[0].Trim();
            }
            if (string.IsNullOrEmpty(cartella))
            {
                MsgErr = "Cartella degli aggiornamenti non valorizzata";
                return false;
            }
            if (!Directory.Exists(cartella))
            {
                MsgErr = "Cartella degli aggiornamenti " + cartella + " non esistente/raggiungibile";
                return false;
            }
            return true;
        }

        /// <summary>
        /// The first line must parse with int.TryParse, which tolerates surrounding spaces. " 12 "
        /// gives 12, while "12a" or an empty file gives false with numero left at 0.
        /// </summary>
        private static bool LeggiNumero(string file, out int numero, out string MsgErr)
        {
            numero = 0;
            MsgErr = null;
            if (!File.Exists(file))
            {
                MsgErr = "File " + file + " non trovato";
                return false;
            }
            string[] righe = File.ReadAllLines(file);
            if (righe.Length == 0 || !int.TryParse(righe[0], out numero))
            {
                MsgErr = "Nel file " + file + " la prima riga non ha un valore numerico valido";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Only the first line of the response counts, and trimming also drops a trailing '\r', so
        /// the body "17\r\n" yields 17. The address and file name are joined with exactly one '/',
        /// whether or not the setting ends in one. Network exceptions become MsgErr text.
        /// </summary>
        private bool LeggiNumeroOnline(string nomeFile, out int numero, out string MsgErr)
        {
            numero = 0;
            MsgErr = null;
            string url = GetSetting("url_aggiornamenti");
            if (url == "")
            {
                MsgErr = "Indirizzo degli aggiornamenti online non impostato (url_aggiornamenti)";
                return false;
            }
            try
            {
                using (WebClient wc = new WebClient())
                {
                    string testo = wc.DownloadString(url.TrimEnd('/') + "/" + nomeFile);
                    if (int.TryParse(testo.Split('\n')[0].Trim(), out numero)) return true;
                    MsgErr = "Risposta non valida da " + url + " per " + nomeFile;
                }
            }
            catch (Exception ex)
            {
                MsgErr = ex.Message;
            }
            return false;
        }

        /// <summary>
        /// The target folder is created before the transfer, and DownloadFile overwrites an
        /// existing file of the same name. ProgressBarVisible(false) is in the finally block so the
        /// progress window is hidden after failures too.
        /// </summary>
        private bool Scarica(string nomeFile, string cartella, out string MsgErr)
        {
            MsgErr = null;
            string url = GetSetting("url_aggiornamenti");
            try
            {
                Directory.CreateDirectory(cartella);
                if (ProgressBarVisible != null) ProgressBarVisible(true);
                if (ProgressBarLabelTitle != null) ProgressBarLabelTitle(nomeFile);
                if (ProgressBarValueMinMaxValue != null) ProgressBarValueMinMaxValue(0, 100);
                using (WebClient wc = new WebClient())
                {
                    wc.DownloadFile(url.TrimEnd('/') + "/" + nomeFile, Path.Combine(cartella, nomeFile));
                }
                if (ProgressBarValueChange != null) ProgressBarValueChange(100);
                Log("Scaricato " + nomeFile);
                return true;
            }
            catch (Exception ex)
            {
                MsgErr = ex.Message;
                return false;
            }
            finally
            {
                if (ProgressBarVisible != null) ProgressBarVisible(false);
            }
        }

        /// <summary>
        /// Appends a timestamped line to BFLive\BFLive.log only when abilita_log is true. Every I/O
        /// error is swallowed, so logging cannot break a check or a download.
        /// </summary>
        private void Log(string testo)
        {
            if (!Setting_AbilitaLog) return;
            try
            {
                Directory.CreateDirectory(CartellaRoot);
                File.AppendAllText(Path.Combine(CartellaRoot, "BFLive.log"), DateTime.Now + " " + testo + Environment.NewLine);
            }
            catch
            {
            }
        }

        #endregion

        /// <summary>
        /// Nothing to release: each method disposes its own WebClient.
        /// </summary>
        public void Dispose()
        {
        }
    }
}
