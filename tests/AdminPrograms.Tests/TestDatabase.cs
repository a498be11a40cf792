/*
 * Gives each test a database of its own and reflection access to the programs' non-public members.
 * Crea makes a uniquely named database from the schema script and returns its name, which Esegui
 * then takes to run one parameterized statement and return the first column of the first row.
 * Chiama and Campo reach private methods and fields; CartellaTemp makes a new empty temp folder.
 */
using System;
using System.IO;
using System.Data.SqlClient;
using System.Reflection;
using Lanveren.BusinessObject.Utilities.Utility;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace AdminPrograms.Tests
{
	// A database of the test's own on the SQL Server stand-in (127.0.0.1,14330), made from the schema file
	// as the database program makes it; it becomes the programs' connection.
	public static class TestDatabase
	{
		public const string Server = "127.0.0.1,14330";
		public const string Utente = "sa";
		public const string Password = "BusinessFile!2026";

		public static string Crea()
		{
			string nome = "AdminProgramsTests_" + Guid.NewGuid().ToString("N").Substring(0, 12);
			string errore;
			Assert.True(ClsSecurityDB.CreaNuovoDatabase(Server, nome, Utente, Password, "SQLSERVER", false, out errore), errore);
			string schema = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Crea database BusinessFile9_1_0.SQL");
			// Either failing step fails the test with the returned error text as its message.
			Assert.True(ClsSecurityDB.EseguiScriptSuDatabase(Server, nome, Utente, Password, "SQLSERVER", schema, true, out errore), errore);
			return nome;
		}

		public static object Esegui(string nome, string sql, params SqlParameter[] parametri)
		{
			using (SqlConnection cn = new SqlConnection("Data Source=" + Server + ";Initial Catalog=" + nome + ";User ID=" + Utente + ";Password=" + Password))
			using (SqlCommand cmd = new SqlCommand(sql, cn))
			{
				cmd.Parameters.AddRange(parametri);
				cn.Open();
				return cmd.ExecuteScalar();
			}
		}

		public static object Chiama(object oggetto, string metodo, params object[] argomenti)
		{
			// A Type selects static methods on that type; any other object is searched on its
			// runtime type.
			Type t = oggetto as Type ?? oggetto.GetType();
			MethodInfo m = t.GetMethod(metodo, BindingFlags.Instance | BindingFlags.Static | BindingFlags.NonPublic | BindingFlags.Public);
			// Invoke writes ref and out results back into argomenti, which is how callers read
			// them afterwards.
			return m.Invoke(oggetto is Type ? null : oggetto, argomenti);
		}

		public static T Campo<T>(object oggetto, string nome)
		{
			return (T)oggetto.GetType().GetField(nome, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(oggetto);
		}

		public static string CartellaTemp()
		{
			string d = Path.Combine(Path.GetTempPath(), "AdminPrograms_" + Guid.NewGuid().ToString("N").Substring(0, 8));
			Directory.CreateDirectory(d);
			return d;
		}
	}
}
