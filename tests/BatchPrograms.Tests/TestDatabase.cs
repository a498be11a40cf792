/*
 * A fixture for each test class that takes it. Its constructor creates a database under a unique
 * name on the fixed server and runs the schema script from the tests' folder on it. Valore runs
 * one parameterized statement against that database.
 */
using System;
using System.IO;
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace BatchPrograms.Tests
{
    // One database of the tests' own on the SQL Server stand-in (127.0.0.1,14330), made from the schema file;
    // it becomes the programs' connection (AccessoDb.ini beside the tests).
    public class TestDatabase
    {
        public const string Server = "127.0.0.1,14330";
        public const string Utente = "sa";
        public const string Password = "BusinessFile!2026";
        /// <summary>
        /// A 12-character prefix of a GUID's hex digits keeps each fixture's database apart, for
        /// example BatchProgramsTests_3f2a9c0d1b7e.
        /// </summary>
        public readonly string Nome = "BatchProgramsTests_" + Guid.NewGuid().ToString("N").Substring(0, 12);

        public TestDatabase()
        {
            string errore;
            // Either step failing fails the fixture with the returned error text, and the schema
            // runs only once the database exists.
            Assert.True(ClsSecurityDB.CreaNuovoDatabase(Server, Nome, Utente, Password, "SQLSERVER", false, out errore), errore);
            string schema = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Crea database BusinessFile9_1_0.SQL");
            Assert.True(ClsSecurityDB.EseguiScriptSuDatabase(Server, Nome, Utente, Password, "SQLSERVER", schema, true, out errore), errore);
        }

        public object Valore(string sql, params SqlParameter[] parametri)
        {
            // A new connection is opened and disposed on each call.
            using (SqlConnection cn = new SqlConnection("Data Source=" + Server + ";Initial Catalog=" + Nome + ";User ID=" + Utente + ";Password=" + Password))
            using (SqlCommand cmd = new SqlCommand(sql, cn))
            {
                cmd.Parameters.AddRange(parametri);
                cn.Open();
                // Returns the first column of the first row, or null for statements such as INSERT
                // or UPDATE that return no rows.
                return cmd.ExecuteScalar();
            }
        }
    }
}
