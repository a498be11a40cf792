using System;
using System.Linq;
using System.Net.NetworkInformation;
using System.Security.Cryptography;
using System.Text;
using Microsoft.Win32;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Dati della macchina su cui gira il programma.
    /// </summary>
    public static class clsUtilitySecurity
    {
        public static string getNomeMacchina()
        {
            return Environment.MachineName;
        }

        /// <summary>
        /// Identificativo della macchina: impronta SHA-1 del nome e degli indirizzi fisici delle
        /// schede di rete, stabile finché non cambiano.
        /// </summary>
        public static string getIDMacchina()
        {
            StringBuilder sb = new StringBuilder(Environment.MachineName);
            try
            {
                foreach (string mac in NetworkInterface.GetAllNetworkInterfaces()
                    .Where(n => n.NetworkInterfaceType != NetworkInterfaceType.Loopback)
                    .Select(n => n.GetPhysicalAddress().ToString())
                    .Where(m => m != string.Empty)
                    .OrderBy(m => m))
                {
                    sb.Append('|').Append(mac);
                }
            }
            catch
            {
                // Without the network list the id rests on the machine name alone.
            }
            using (SHA1 sha = SHA1.Create())
            {
                byte[] h = sha.ComputeHash(Encoding.UTF8.GetBytes(sb.ToString()));
                return BitConverter.ToString(h).Replace("-", "");
            }
        }

        /// <summary>
        /// true sulle edizioni server di Windows (il nome del prodotto nel registro contiene "Server").
        /// </summary>
        public static bool IsWindowsServerOS()
        {
            if (Environment.OSVersion.Platform != PlatformID.Win32NT)
                return false;
            try
            {
                using (RegistryKey k = Registry.LocalMachine.OpenSubKey("Software\\Microsoft\\Windows NT\\CurrentVersion"))
                {
                    object nome = k?.GetValue("ProductName");
                    return nome != null && nome.ToString().IndexOf("Server", StringComparison.OrdinalIgnoreCase) >= 0;
                }
            }
            catch
            {
                return false;
            }
        }
    }
}
