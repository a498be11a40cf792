/*
 * Creates uniquely named test databases through the framework's creation job, starts an external
 * web API process, and reads or sets state the tests check. Crea and Valore share the Server
 * address and the sa credentials, while Utente and Campo reach non-public fields through
 * reflection.
 */
using System;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Xunit;

namespace Sdk.Tests
{
    // A database of the test's own on the SQL Server stand-in, made by the creation job and saved as the
    // programs' connection; the session as a successful login leaves it (the jobs start behind the login).
    internal static class SdkDatabase
    {
        internal const string Server = "127.0.0.1,14330";

        internal static string Crea(string prefisso)
        {
            // Twelve hex digits from a hyphen-free GUID follow the prefix, so "SdkTests" gives a
            // name like "SdkTests_3f2a9c1b0d4e" and separate runs are unlikely to share a
            // database.
            string nome = prefisso + "_" + Guid.NewGuid().ToString("N").Substring(0, 12);
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.DB;
            // Clearing the collected messages first makes the assertion's failure text show only
            // this creation's errors.
            ClsException.AzzeraListaMessaggiErrore();
            using (ClsGestioneDB gestione = new ClsGestioneDB(null))
                Assert.True(gestione.CreaNuovoDatabase(Server, nome, "sa", "BusinessFile!2026", "SQLSERVER", false, true), ClsException.GetListaMessaggiErrore(true));
            return nome;
        }

        // The DocEasy / ARCHIVA web API stand-in (stubs/DocEasyArchiva) on 127.0.0.1, keeping what it receives in dati.
        internal static Process DocEasyArchiva(int porta, string dati, string accesso)
        {
            string dll = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "DocEasyArchiva", "bin", "Debug", "DocEasyArchivaStandIn.dll"));
            Process server = Process.Start(new ProcessStartInfo("dotnet", "\"" + dll + "\" --port " + porta + " --data \"" + dati + "\" " + accesso)
            { UseShellExecute = false, RedirectStandardOutput = true });
            // ReadLine blocks until the process writes its first line, so the process is returned
            // only after it reports listening.
            Assert.StartsWith("listening on", server.StandardOutput.ReadLine());
            return server;
        }

        internal static void Utente(string login, string ditta)
        {
            // GetField returns null if no such private static field exists, and SetValue then
            // throws.
            typeof(ClsFramework).GetField("gLogin", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, login);
            ClsFramework.gCodiceDitta = ditta;
        }

        internal static object Valore(string nome, string sql, params SqlParameter[] parametri)
        {
            using (SqlConnection cn = new SqlConnection("Data Source=" + Server + ";Initial Catalog=" + nome + ";User ID=sa;Password=BusinessFile!2026"))
            using (SqlCommand cmd = new SqlCommand(sql, cn))
            {
                cmd.Parameters.AddRange(parametri);
                cn.Open();
                // ExecuteScalar gives the first column of the first row, or null when no row comes
                // back.
                return cmd.ExecuteScalar();
            }
        }

        internal static T Campo<T>(object o, string nome)
        {
            return (T)o.GetType().GetField(nome, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(o);
        }
    }
}
