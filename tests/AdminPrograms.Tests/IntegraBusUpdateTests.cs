using System;
using System.Data.SqlClient;
using System.IO;
using System.Reflection;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Xunit;

namespace AdminPrograms.Tests
{
	public class IntegraBusUpdateTests
	{
		// 018 IntegraBus /s on configured ERP connections (a process database and a company database, both an ERP
		// database of the test's own; the ERP update folder says release 1): the integration files shipped beside the
		// program are found (IntegrazioneBusStd.xml names release 1 for this database version), the release check
		// passes and the update goes on to unpack IntegrazioneBusStd.zip, where the zip component stops it: the
		// program prints that message and exits with -1.
		[Fact]
		public void IntegraBus_SilentUpdateReachesPackageOnConfiguredConnections()
		{
			string nome = TestDatabase.Crea();
			string erp = "ErpIntegraBus_" + Guid.NewGuid().ToString("N").Substring(0, 12);
			TestDatabase.Esegui("master", "CREATE DATABASE [" + erp + "]");
			TestDatabase.Esegui(erp, "CREATE TABLE tabanaz (codditt varchar(12) NOT NULL)");
			TestDatabase.Esegui(erp, "CREATE TABLE OPERAT (OpNome varchar(20) NOT NULL)");
			string cartella = TestDatabase.CartellaTemp();
			string agg = Path.Combine(cartella, "Agg"), rpt = Path.Combine(cartella, "Report");
			Directory.CreateDirectory(agg);
			Directory.CreateDirectory(rpt);
			Directory.CreateDirectory(Path.Combine(cartella, "SCRIPT"));
			File.WriteAllText(Path.Combine(agg, "busaggserver.txt"), "FRAM=1" + Environment.NewLine);
			File.WriteAllText(Path.Combine(agg, "Aggnumber.txt"), "1");
			foreach (string[] c in new[] { new[] { "ERPPROC", "S", "N" }, new[] { "ERPDITTA", "N", "S" } })
			{
				TestDatabase.Esegui(nome, "INSERT INTO BUS_Connessioni (AziendaBusiness, Descrizione, Server, Login, Password, DB, TipoArcProc, DbBusiness, TipoDatabase, Converita, PathRpt, PathAgg, IsSBC) " +
					"VALUES (@a, @a, @s, @u, @p, @db, @t, @b, 'SQLSERVER', 0, @rpt, @agg, 'N')",
					new SqlParameter("@a", c[0]), new SqlParameter("@s", TestDatabase.Server), new SqlParameter("@u", TestDatabase.Utente),
					new SqlParameter("@p", TestDatabase.Password), new SqlParameter("@db", erp), new SqlParameter("@t", c[1]), new SqlParameter("@b", c[2]),
					new SqlParameter("@rpt", rpt), new SqlParameter("@agg", agg));
			}
			// The program folder is where the test's build put the shipped files (the runner loads a shadow copy).
			FieldInfo cartellaProgramma = typeof(ClsFramework).GetField("pATH_APPLICAZIONE", BindingFlags.Static | BindingFlags.NonPublic | BindingFlags.Public);
			object cartellaPrima = cartellaProgramma.GetValue(null);
			cartellaProgramma.SetValue(null, AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar);
			ClsException.SetMessaggiArray(true);
			TextWriter console = Console.Out;
			StringWriter uscita = new StringWriter();
			Console.SetOut(uscita);
			try
			{
				Type program = typeof(LorneLin.frmImpostazioniConnessioni).Assembly.GetType("LorneLin.Program");
				int esito = (int)TestDatabase.Chiama(program, "Main", new object[] { new[] { "/s" } });
				Console.SetOut(console);
				// Three steps logged: the start, the compatibility check passed (XML, release, paths), the package
				// unpacking begun; then the unpacking stops (the zip component is not deployed beside the test, and
				// when it is, its unlock refuses), with its message as the program's output.
				Assert.Equal(3, (int)TestDatabase.Esegui(nome, "SELECT COUNT(*) FROM LOG_ATTIVITA_BUSINESSFILE"));
				Assert.StartsWith("$$", uscita.ToString());
				Assert.Equal(-1, esito);
			}
			finally
			{
				Console.SetOut(console);
				cartellaProgramma.SetValue(null, cartellaPrima); // the other tests' connection file stands there
				ClsException.GetListaMessaggiErrore(true);
			}
		}
	}
}
