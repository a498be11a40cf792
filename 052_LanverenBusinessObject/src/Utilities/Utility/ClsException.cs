/*
 * Collects, logs or shows error messages; where each message goes depends on the shared static
 * message type (DB, FILE or WINDOWS) and the visibility flag. Every GestException overload builds
 * or resolves text and ends in one of three sinks: the in-memory list lstErrore, the log file
 * named by NomeFileLog, or a modal frm_Messaggio_Custom dialog. SetMessaggiArray and
 * GetListaMessaggiErrore(bool) form a pair: the first saves the current settings and switches to
 * silent list collection, and the second restores them and returns the collected text. For FILE
 * mode, call CreateFileLog first so that NomeFileLog is set.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Management;
using System.Runtime.CompilerServices;
using Microsoft.Win32;
using System.Text;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// All state is static, so every caller in the process shares one routing mode and one error
    /// list.
    /// </summary>
    public class ClsException
    {
        // serve per sapere se i temi per la gestione custom dei messagebox è stata inizializzata
        public static bool bThemiInizializzati = false;
        /// <summary>
        /// Shared buffer filled by AddErrore; it is only emptied by AzzeraListaMessaggiErrore or by
        /// the reset flags.
        /// </summary>
        public static List<ClsErrore> lstErrore = new List<ClsErrore>();
        /// <summary>
        /// Backing field that GestException reads directly to choose the sink; TipoMessaggio wraps
        /// it.
        /// </summary>
        internal static ClsStrutture.enumMessaggeType gTipoMessaggio;
        /// <summary>
        /// When false, GestException stores messages instead of showing them.
        /// </summary>
        internal static bool bVisualizzaMessaggio = true;


        #region Valori assoluti
        /// <summary>
        /// Only SetMessaggiArray and GetListaMessaggiErrore(bool) set this; it is separate from
        /// TipoMessaggio and does not affect routing.
        /// </summary>
        public static ClsStrutture.enumMessaggeType TipoMessaggioAttuale { get; set; }
        public static ClsStrutture.enumMessaggeType TipoMessaggio { get => gTipoMessaggio; set => gTipoMessaggio = value; }
        public static bool VisualizzaMessaggio { get => bVisualizzaMessaggio; set => bVisualizzaMessaggio = value; }
        #endregion

        #region  Valori temporanei
        /// <summary>
        /// Values saved by SetMessaggiArray and put back by GetListaMessaggiErrore(bool); before
        /// any save they hold WINDOWS and true.
        /// </summary>
        private static ClsStrutture.enumMessaggeType _TipoMessaggioCorrente = ClsStrutture.enumMessaggeType.WINDOWS;
        private static bool _VisualizzaMessaggioCorrente = true;
        #endregion

        #region Proprietà
        /// <summary>
        /// Target for AddErrToFile; it stays null until CreateFileLog is called.
        /// </summary>
        public static string NomeFileLog { get; set; }
        #endregion

        #region Metodi per visualizzazione messaggi con la funzione MsgBoxBF
        /// <summary>
        /// Crea un file di log
        /// </summary>
        /// <param name="pathFile"></param>
        public static bool CreateFileLog(string pathFile)
        {
            try
            {
                // The name is stored before the delete and create, so it stays set even if they
                // fail and false is returned.
                NomeFileLog = pathFile;
                if (System.IO.File.Exists(pathFile))
                {
                    // Deleting first makes every call start an empty log instead of appending to
                    // an old one.
                    System.IO.File.Delete(pathFile);
                }
                return CreateFile(pathFile);
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Apre il file di log con il programma associato
        /// </summary>
        public static bool OpenFileLog(string pathFile)
        {
            try
            {
                if (System.IO.File.Exists(pathFile))
                {
                    // Opens the file with the shell-associated program; a missing file is skipped
                    // and still returns true.
                    System.Diagnostics.Process.Start(pathFile);
                }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Azzera la lista dei messaggi di errore
        /// </summary>
        public static void AzzeraListaMessaggiErrore()
        {
            lstErrore.Clear();
        }

        public static List<ClsErrore> AddErrore(string chiamante, string messaggio, [CallerMemberName] string callerMethod = "")
        {
            // The arguments are swapped on purpose so that chiamante becomes the recorded caller
            // name; the compiler-supplied callerMethod of this overload is discarded.
            return AddErrore(messaggio, chiamante);
        }

        public static List<ClsErrore> AddErrore(string messaggio, [CallerMemberName] string callerMethod = "")
        {

            ClsErrore err = new ClsErrore();
            // Each entry stores the local time, the caller (by default the calling member's name
            // via CallerMemberName) and the text; the method returns the same shared list, not a
            // copy.
            err.Data = DateTime.Now;
            err.Chiamante = callerMethod;
            err.Descrizione = messaggio;
            lstErrore.Add(err);

            return lstErrore;
        }

        /// <summary>
        /// Restituisce la lista dei messaggi di errore
        /// </summary>
        /// <returns></returns>
        public static List<ClsErrore> GetListaMessaggiErrore()
        {
            return lstErrore;
        }

        /// <summary>
        /// Restituisce la lista dei messaggi di errore. Se l'argomento = TRUE azzera poi la lista dei messaggi
        /// </summary>
        /// <param name="bResetArrayList"></param>
        /// <returns></returns>
        public static string GetListaMessaggiErrore(Boolean bResetArrayList)
        {

            // Restores the settings saved by SetMessaggiArray. If SetMessaggiArray was not called
            // first, this resets them to WINDOWS and visible.
            TipoMessaggio = _TipoMessaggioCorrente;
            VisualizzaMessaggio = _VisualizzaMessaggioCorrente;

            TipoMessaggioAttuale = _TipoMessaggioCorrente;
            List<ClsErrore> listaErrore = GetListaMessaggiErrore();
            string sMessaggi = "";

            if (listaErrore != null && listaErrore.Count > 0)
            {
                foreach (ClsErrore errore in listaErrore)
                {
                    // Each description is followed by a newline, so entries "A" and "B" give "A" +
                    // NewLine + "B" + NewLine; an empty list gives "".
                    sMessaggi = sMessaggi + errore.Descrizione + System.Environment.NewLine;
                }
            }

            if (bResetArrayList)
            {
                // Clearing happens after the string is built, so the returned text still has the
                // messages.
                AzzeraListaMessaggiErrore();
            }
            return sMessaggi;
        }

        /// <summary>
        /// Memorizza il tipo messaggio corrente e passa a DB, disattivando la visualizzazione dei messaggi
        /// </summary>
        public static void SetMessaggiArray(Boolean bResetArrayList)
        {
            // Saves the current mode before switching to DB, so a later
            // GetListaMessaggiErrore(bool) can bring it back; calling this twice without a restore
            // overwrites the saved values with DB and false.
            _TipoMessaggioCorrente = TipoMessaggio;
            TipoMessaggio = ClsStrutture.enumMessaggeType.DB;
            TipoMessaggioAttuale = ClsStrutture.enumMessaggeType.DB;

            if (bResetArrayList)
            {
                AzzeraListaMessaggiErrore();
            }

            _VisualizzaMessaggioCorrente = VisualizzaMessaggio;
            VisualizzaMessaggio = false;
        }
        #endregion

        #region overload GestException
        public static void GestException(string IdMsgEnum, enumErrorType tipoErrore, bool newid, [CallerMemberName] string callerMethod = "")
        {
            // Resolves the message text by key through ClsSecurity.GetMsg and routes it as an
            // information message through the string overload.
            GestException(ClsSecurity.GetMsg(IdMsgEnum.ToString()), enumErrorType.INFORMAZIONE, callerMethod);
        }
        public static void GestException(Exception ex, enumErrorType tipoErrore, [CallerMemberName] string callerMethod = "")
        {
            StringBuilder sbError = new StringBuilder();
            sbError.AppendLine("Date : " + DateTime.Now.ToString("dd/MM/yyyy HH:mm"));
            // Builds a report of the time, assembly, framework version, platform, OS name, message
            // and stack trace.
            sbError.AppendLine("Program : " + ex.TargetSite.Module.Assembly.FullName);
            sbError.AppendLine("Version : " + ClsFramework.VersioneConFix_StringConPunto() + " " + ClsFramework.PlatformType());
            // The null-conditional returns null when the registry key is absent, so the OS line is
            // then left empty.
            sbError.AppendLine("OS : " + Registry.LocalMachine.OpenSubKey("Software\\Microsoft\\Windows NT\\CurrentVersion")?.GetValue("productName"));
            sbError.AppendLine(System.Environment.NewLine);
            sbError.AppendLine("------------------------------------------------------------");
            sbError.AppendLine("Error : " + System.Environment.NewLine);
            sbError.AppendLine(ex.Message);
            sbError.AppendLine("------------------------------------------------------------");
            sbError.AppendLine(System.Environment.NewLine + "Error occurred in :");
            sbError.AppendLine(ex.StackTrace);

            bool bAllineaTestoSinistra = true;
            bool bEditing = true;

            // Exception reports are left-aligned and editable in the dialog, unlike plain string
            // errors.
            GestException(sbError.ToString(), tipoErrore, bAllineaTestoSinistra, bEditing, callerMethod);
        }
        public static void GestException(string errore, enumErrorType tipoErrore = enumErrorType.ERRORE, [CallerMemberName] string callerMethod = "")
        {
            bool bAllineaTestoSinistra = false;
            bool bEditing = false;
            GestException(errore, tipoErrore, bAllineaTestoSinistra, bEditing, callerMethod);
        }
        public static string GestException(string errore, enumErrorType tipoErrore, bool bAllineaTestoSinistra, bool bEditing, [CallerMemberName] string callerMethod = "")
        {
            // A null message is ignored in every mode.
            if (errore == null) return null;

            //esiste fix per evitare messaggio al cliente
            if (!VisualizzaMessaggio)
            {
                // With display off, FILE mode still writes to the file; DB and WINDOWS both fall
                // back to the list so the message can be read later.
                if (gTipoMessaggio == ClsStrutture.enumMessaggeType.FILE)
                {
                    AddErrToFile(errore);
                }
                else
                {
                    AddErrore(errore, callerMethod); // Memorizza il messaggio in modo da poter essere riletto qualora ci sia il controllo sulla variabile di visualizzazione
                }
                return null;
            }

            // esiste fix per la visualizzazione
            if (gTipoMessaggio == ClsStrutture.enumMessaggeType.DB)
            {
                AddErrore(errore, callerMethod);
            }
            else if (gTipoMessaggio == ClsStrutture.enumMessaggeType.FILE)
            {
                AddErrToFile(errore);
            }
            else if (gTipoMessaggio == ClsStrutture.enumMessaggeType.WINDOWS)
            {
                try
                {
                    // Shows a modal OK dialog; its retInserita value is the method's only non-null
                    // return.
                    frm_Messaggio_Custom dlg = new frm_Messaggio_Custom(errore, MessageBoxButtonsBF.OK, tipoErrore, bAllineaTestoSinistra, bEditing);
                    // The wait cursor is saved before the dialog and reapplied after it, so a long
                    // operation keeps showing it once the dialog closes.
                    var bWaitCursor = (System.Windows.Forms.Cursor.Current == System.Windows.Forms.Cursors.WaitCursor? true : false);
                    dlg.ShowDialog();
                    Cursor.Current = bWaitCursor ? System.Windows.Forms.Cursors.WaitCursor : System.Windows.Forms.Cursors.Default;
                    var retInserita = dlg.retInserita;
                    dlg.Dispose();
                    return retInserita;
                }
                catch
                {
                    // errore nella visualizzazione custom dei messaggi
                    if (TipoMessaggio != ClsStrutture.enumMessaggeType.DB)
                    {
                        // If the custom dialog throws, the message is shown in a standard
                        // MessageBox.
                        MessageBox.Show(errore);
                    }
                }
            }

            // Reached for DB, FILE, any other mode, or after the fallback box; all of these return
            // null.
            return null;
        }


        /// <summary>
        /// The text comes from clsErrori.GetErrorDescription with the given arguments. Unlike the
        /// string overload, in WINDOWS mode with display off the message is dropped rather than
        /// listed.
        /// </summary>
        public static void GestException(enumErrore enumErrore, enumErrorType tipoErrore = enumErrorType.ERRORE, params string[] args)
        {
            // Costruisce la descrizione degli errori
            string description = clsErrori.GetErrorDescription(enumErrore, args);

            if (gTipoMessaggio == ClsStrutture.enumMessaggeType.WINDOWS)
            {
                if (VisualizzaMessaggio)
                {
                    // Tramite Windows
                    try
                    {
                        var bWaitCursor = (System.Windows.Forms.Cursor.Current == System.Windows.Forms.Cursors.WaitCursor? true : false);
                        frm_Messaggio_Custom dlg = new frm_Messaggio_Custom(description, MessageBoxButtonsBF.OK, tipoErrore);
                        dlg.ShowDialog();
                        Cursor.Current = bWaitCursor ? System.Windows.Forms.Cursors.WaitCursor : System.Windows.Forms.Cursors.Default;
                    }
                    catch
                    {
                        // errore nella visualizzazione custom dei messaggi
                    }

                }
            }
            else if (gTipoMessaggio == ClsStrutture.enumMessaggeType.DB)
            {
                // The literal "GestException" is recorded as the caller instead of the real
                // calling member.
                AddErrore(description, "GestException");
            }
            else if (gTipoMessaggio == ClsStrutture.enumMessaggeType.FILE)
            {
                AddErrToFile(description);
            }
        }
        #endregion

        #region Metodi privati
        /// <summary>
        /// Aggiunge l'errore, preceduto da CrLf, al file di log
        /// </summary>
        /// <param name="descrizione"></param>
        private static void AddErrToFile(string descrizione)
        {
            // Memorizzare l'errore su file
            try
            {
                // The file is opened in append mode for each message, and each message is preceded
                // by CRLF, so the entries are separated by line breaks. If NomeFileLog is null or
                // the write fails, the exception is swallowed and the message is lost.
                System.IO.StreamWriter sw = System.IO.File.AppendText(NomeFileLog);
                sw.Write("\r\n");
                sw.Write(descrizione);
                sw.Flush();
                sw.Close();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Crea il file di log 
        /// </summary>
        /// <param name="retFilePath"></param>
        /// <returns></returns>
        private static bool CreateFile(string retFilePath)
        {
            try
            {
                // OpenOrCreate followed by an immediate Close leaves an empty file that
                // AddErrToFile can then append to.
                System.IO.FileStream fileStream = new System.IO.FileStream(retFilePath, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite);
                fileStream.Close();
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        #endregion



    }
}
