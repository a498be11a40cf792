/*
 * Runs code under another Windows account. Constructing an Impersonator logs the given
 * credentials, or those configured in ClsFramework, on through advapi32, duplicates the token and
 * starts impersonating it; Dispose undoes this. ClsFramework.SicurezzaUtenteImpersonificato is set
 * true on success and false on Dispose, so it is state shared across the whole process. The
 * constructors do not throw: on failure bUtenteValido stays false and Error holds the exception
 * text, so callers must check bUtenteValido.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Security.Principal;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class Impersonator : IDisposable
    {
        [DllImport("advapi32.dll", SetLastError = true)]
        private static extern int LogonUser(string lpszUserName, string lpszDomain, string lpszPassword,
            LogonType dwLogonType, LogonProvider dwLogonProvider, ref System.IntPtr phToken);
        [DllImport("advapi32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        private static extern int DuplicateToken(System.IntPtr hToken, int impersonationLevel, ref System.IntPtr hNewToken);
        [DllImport("advapi32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        private static extern bool RevertToSelf();

        [DllImport("kernel32.dll", CharSet = CharSet.Auto)]
        private static extern bool CloseHandle(System.IntPtr handle);

        private const int LOGON32_LOGON_INTERACTIVE = 2; private const int LOGON32_PROVIDER_DEFAULT = 0; private const int LOGON32_LOGON_NETWORK = 3;
        private const int LOGON32_LOGON_BATCH = 4; private const int LOGON32_LOGON_SERVICE = 5; private const int LOGON32_LOGON_UNLOCK = 7;
        private const int LOGON32_LOGON_NETWORK_CLEARTEXT = 8; private const int LOGON32_LOGON_NEW_CREDENTIALS = 9;

        public bool bUtenteValido = false;

        public string Error = "";

        /// <summary>
        /// Stores the full exception ToString in Error, while the parameterless constructor stores
        /// only the Message.
        /// </summary>
        public Impersonator(string userName, string domainName, string password)
        {
            try
            {
                ImpersonateValidUser(userName, domainName, password);
            }
            catch (Exception ex)
            {
                Error = ex.ToString();
                bUtenteValido = false;
            }
        }
        /// <summary>
        /// Uses the credentials held in ClsFramework.SicurezzaUtente, SicurezzaDominio and
        /// SicurezzaPassword.
        /// </summary>
        public Impersonator()
        {
            try
            {
                ImpersonateValidUser(
                    ClsFramework.SicurezzaUtente, ClsFramework.SicurezzaDominio, ClsFramework.SicurezzaPassword);
            }
            catch (Exception ex)
            {
                Error = ex.Message;
                bUtenteValido = false;
            }
        }
        private enum LogonType
        {
            LOGON32_LOGON_INTERACTIVE = 2,
            LOGON32_LOGON_NETWORK = 3,
            LOGON32_LOGON_BATCH = 4,
            LOGON32_LOGON_SERVICE = 5,
            LOGON32_LOGON_UNLOCK = 7,
            LOGON32_LOGON_NETWORK_CLEARTEXT = 8,
            LOGON32_LOGON_NEW_CREDENTIALS = 9
        }
        private enum LogonProvider
        {
            LOGON32_PROVIDER_DEFAULT = 0,
            LOGON32_PROVIDER_WINNT35 = 1,
            LOGON32_PROVIDER_WINNT40 = 2,
            LOGON32_PROVIDER_WINNT50 = 3
        }

        /// <summary>
        /// Set only after a successful Impersonate and null otherwise, which UndoImpersonation
        /// checks before calling Undo.
        /// </summary>
        public System.Security.Principal.WindowsImpersonationContext impersonationContext;

        private void ImpersonateValidUser(string userName, string domain, string password)
        {
            WindowsIdentity tempWindowsIdentity = null;
            System.IntPtr token = System.IntPtr.Zero;
            System.IntPtr tokenDuplicate = System.IntPtr.Zero;

            try
            {
                // RevertToSelf first drops any impersonation already on the thread, so the logon
                // runs as the process identity. If it fails, the Win32 error is thrown.
                if (Impersonator.RevertToSelf())
                {
                    int ret = 0;
                    // Tries the logon types in order: NEW_CREDENTIALS, then NETWORK_CLEARTEXT,
                    // then INTERACTIVE. The first nonzero result wins, and the same token variable
                    // receives it.
                    ret = LogonUser(userName, domain, password, LogonType.LOGON32_LOGON_NEW_CREDENTIALS, LogonProvider.LOGON32_PROVIDER_DEFAULT, ref token);
                    if (ret == 0)
                    {
                        ret = LogonUser(userName, domain, password, LogonType.LOGON32_LOGON_NETWORK_CLEARTEXT, LogonProvider.LOGON32_PROVIDER_DEFAULT, ref token);                        
                    }
                    if (ret == 0)
                    {
                        ret = LogonUser(userName, domain, password, LogonType.LOGON32_LOGON_INTERACTIVE, LogonProvider.LOGON32_PROVIDER_DEFAULT, ref token);
                    }
                    if (ret != 0)
                    {
                        if (DuplicateToken(token, 2, ref tokenDuplicate) != 0)
                        {
                            tempWindowsIdentity = new WindowsIdentity(tokenDuplicate);
                            impersonationContext = tempWindowsIdentity.Impersonate();
                            bUtenteValido = true;
                            // The shared flag is raised only after impersonation has actually
                            // started.
                            ClsFramework.SicurezzaUtenteImpersonificato = true;
                        }
                        else
                        {
                            throw new System.ComponentModel.Win32Exception(Marshal.GetLastWin32Error());
                        }
                    }
                    else
                    {
                        throw new System.ComponentModel.Win32Exception(Marshal.GetLastWin32Error());
                    }
                }
                else
                {
                    throw new System.ComponentModel.Win32Exception(Marshal.GetLastWin32Error());
                }
            }

            finally
            {
                // Both handles are closed on every path, including when an exception is thrown
                // above.
                if (token != System.IntPtr.Zero)
                {
                    CloseHandle(token);
                }
                if (tokenDuplicate != System.IntPtr.Zero)
                {
                    CloseHandle(tokenDuplicate);
                }
            }
        }
        /// <summary>
        /// Clears the shared flag even if impersonation never started.
        /// </summary>
        public void Dispose()
        {
            UndoImpersonation();
            ClsFramework.SicurezzaUtenteImpersonificato = false;
        }
        private void UndoImpersonation()
        {
            if (impersonationContext != null)
                impersonationContext.Undo();
        }
    }

}
