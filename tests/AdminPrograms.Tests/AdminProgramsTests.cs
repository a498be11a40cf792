using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using Xunit;

namespace AdminPrograms.Tests
{
	public class AdminProgramsTests
	{
		// 032 AggiornaProgrammi: the share holds a newer update number, so its files (and a subfolder) are copied
		// into the install folder (the current directory); the share is named in VELTADEXPathAggiornamenti.txt
		// beside the exe.
		[Fact]
		public void AggiornaProgrammi_CopiesNewerUpdateFromShare()
		{
			string share = TestDatabase.CartellaTemp(), locale = TestDatabase.CartellaTemp();
			File.WriteAllText(Path.Combine(share, "VELTADEXAggNumber.txt"), "2");
			File.WriteAllText(Path.Combine(share, "Programma.txt"), "nuovo");
			Directory.CreateDirectory(Path.Combine(share, "Report"));
			File.WriteAllText(Path.Combine(share, "Report", "Stampa.rpt"), "report");
			File.WriteAllText(Path.Combine(locale, "VELTADEXAggNumber.txt"), "1");
			string fileCartella = Path.Combine(Path.GetDirectoryName(typeof(DraraNex.frmAggiornamenti).Assembly.Location), "VELTADEXPathAggiornamenti.txt");
			File.WriteAllText(fileCartella, share);
			string cwd = Environment.CurrentDirectory;
			Environment.CurrentDirectory = locale;
			try
			{
				using (DraraNex.frmAggiornamenti form = new DraraNex.frmAggiornamenti())
				{
					IntPtr h = form.Handle;
					object[] a = { false, false, false, false };
					Assert.True((bool)TestDatabase.Chiama(form, "EseguiAggiornamenti", a));
					Assert.False((bool)a[2]);
				}
				Assert.Equal("nuovo", File.ReadAllText(Path.Combine(locale, "Programma.txt")));
				Assert.Equal("report", File.ReadAllText(Path.Combine(locale, "Report", "Stampa.rpt")));
				Assert.Equal("2", File.ReadAllText(Path.Combine(locale, "VELTADEXAggNumber.txt")));
			}
			finally
			{
				Environment.CurrentDirectory = cwd;
				File.Delete(fileCartella);
			}
		}

		// 002 BFLive: the local update check compares the program's update number with the shared folder's,
		// which the parameters name (automatic updates on).
		[Fact]
		public void BFLive_LocalUpdateCheckComparesWithShare()
		{
			string db = TestDatabase.Crea();
			string share = TestDatabase.CartellaTemp();
			File.WriteAllText(Path.Combine(share, "VELTADEXAggNumber.txt"), "2");
			TestDatabase.Esegui(db, "UPDATE Parametri SET CartellaAggiornamenti = @c, AggiornamentiAutomatici = @a",
				new SqlParameter("@c", share), new SqlParameter("@a", "S"));
			string locale = Path.Combine(Lanveren.BusinessObject.GestoreFramework.ClsFramework.PATH_APPLICAZIONE, "VELTADEXAggNumber.txt");
			File.WriteAllText(locale, "1");
			try
			{
				Lanveren.BusinessObject.BFLive live = new Lanveren.BusinessObject.BFLive();
				bool aggiornato = true, controlla = false;
				string err = null;
				Assert.True(live.ControllaAggiornamentiLocali(ref aggiornato, ref controlla, ref err), err);
				Assert.True(controlla);
				Assert.False(aggiornato);

				File.WriteAllText(locale, "2");
				Assert.True(live.ControllaAggiornamentiLocali(ref aggiornato, ref controlla, ref err), err);
				Assert.True(aggiornato);
			}
			finally
			{
				File.Delete(locale);
			}
		}

		// 003 BeltaNia: ngen is started from the framework folder typed in the form (here stubs/Ngen's, which Mono
		// runs as a managed exe) for each of the suite's exes, with the action chosen; each command is logged.
		[Fact]
		public void BeltaNia_RunsNgenForEachProgram()
		{
			TestDatabase.Crea();
			ClsException.SetMessaggiArray(true);
			string ngen = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/Ngen/bin/Debug")) + "/";
			Assert.True(File.Exists(ngen + "ngen.exe"), "build stubs/Ngen (the solution) first: " + ngen);
			try
			{
				using (BeltaNia.FrmElabora form = new BeltaNia.FrmElabora())
				{
					form.Show();
					Application.DoEvents();
					ClsException.SetMessaggiArray(true);
					TestDatabase.Campo<RadTextBox>(form, "txtPathCartellaFramework").Text = ngen;
					TestDatabase.Campo<RadRadioButton>(form, "opUninstall").IsChecked = true;
					string cartella = TestDatabase.Campo<RadTextBox>(form, "txtPathBusinessFile").Text;
					TestDatabase.Chiama(form, "Elabora");
					string[] log = TestDatabase.Campo<RadTextBox>(form, "txtLogMultiRiga").Text
						.Split(new[] { Environment.NewLine }, StringSplitOptions.RemoveEmptyEntries);
					Assert.Equal(20, form.assemblies.Count);
					Assert.Equal(form.assemblies.Count, log.Length);
					for (int i = 0; i < log.Length; i++)
						Assert.EndsWith(ngen + "ngen.exe uninstall \"" + cartella + "\\" + form.assemblies[i] + "\"", log[i]);
				}
			}
			finally
			{
				ClsException.GetListaMessaggiErrore(true);
			}
		}

		// 018 IntegraBus /s: on a database whose ERP connections are not configured yet the silent update can't
		// run, so the connections form opens instead; closed, the program exits with code 0.
		[Fact]
		public void IntegraBus_SilentUpdateOpensConnectionsWhenNotConfigured()
		{
			TestDatabase.Crea();
			ClsException.SetMessaggiArray(true);
			string aperto = null;
			Timer timer = new Timer { Interval = 500 };
			timer.Tick += (s, e) =>
			{
				if (Application.OpenForms.Count == 0) return;
				timer.Stop();
				aperto = Application.OpenForms[0].GetType().Name;
				Application.Exit();
			};
			try
			{
				timer.Start();
				Type program = typeof(LorneLin.frmImpostazioniConnessioni).Assembly.GetType("LorneLin.Program");
				Assert.Equal(0, (int)TestDatabase.Chiama(program, "Main", new object[] { new[] { "/s" } }));
				Assert.Equal("frmImpostazioniConnessioni", aperto);
			}
			finally
			{
				timer.Dispose();
				ClsException.GetListaMessaggiErrore(true);
			}
		}

		// 018 IntegraBus: a new connection holding only its code is refused by the data check (its message closed),
		// not stored.
		[Fact]
		public void IntegraBus_ConnessioneIncompletaNonSalvata()
		{
			string db = TestDatabase.Crea();
			ClsException.SetMessaggiArray(true);
			Timer chiudi = new Timer { Interval = 200 };
			chiudi.Tick += (s, e) => { foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList()) f.Close(); };
			try
			{
				chiudi.Start();
				using (LorneLin.frmImpostazioniConnessioni form = new LorneLin.frmImpostazioniConnessioni())
				{
					form.Show();
					Application.DoEvents();
					TestDatabase.Campo<RadTextBox>(form, "txtCodice").Text = "AZX";
					TestDatabase.Chiama(form, "Salva");
				}
				Assert.Equal(0, Convert.ToInt32(TestDatabase.Esegui(db, "SELECT COUNT(*) FROM BUS_Connessioni WHERE AziendaBusiness = 'AZX'")));
			}
			finally
			{
				chiudi.Dispose();
				ClsException.GetListaMessaggiErrore(true);
			}
		}

		// 030 AdminTools: the active sessions listed by the form are deleted from the database (behind the
		// administrator login).
		[Fact]
		public void AdminTools_DeletesActiveSession()
		{
			string db = TestDatabase.Crea();
			TestDatabase.Esegui(db, "INSERT INTO ConnessioniAttive (UtenteWindows, NomeMacchina, NomeModulo, PID, UID, NomeForm, Login, DataOraInizio) VALUES (@u, @m, @mod, @pid, @uid, @f, @l, @d)",
				new SqlParameter("@u", "utente"), new SqlParameter("@m", "PC01"), new SqlParameter("@mod", "BusinessFile"),
				new SqlParameter("@pid", 1234), new SqlParameter("@uid", 1), new SqlParameter("@f", "frmMDI"),
				new SqlParameter("@l", "Admin"), new SqlParameter("@d", DateTime.Now));
			ClsException.SetMessaggiArray(true);
			try
			{
				using (Manager.FrmManager form = new Manager.FrmManager())
				{
					TestDatabase.Chiama(form, "LoadSessioni");
					RadGridView grid = TestDatabase.Campo<RadGridView>(form, "GrdSessioni");
					Lanveren.BusinessObject.GestoreFramework.ClsConnessioniAttive sessione =
						((System.Collections.IEnumerable)((BindingSource)grid.DataSource).DataSource).Cast<Lanveren.BusinessObject.GestoreFramework.ClsConnessioniAttive>().Single();
					Assert.Equal("PC01", sessione.NomeMacchina);
					Assert.True(sessione.Delete());
				}
				Assert.Equal(0, Convert.ToInt32(TestDatabase.Esegui(db, "SELECT COUNT(*) FROM ConnessioniAttive")));
			}
			finally
			{
				ClsException.GetListaMessaggiErrore(true);
			}
		}

		// 039 IntegraBusDitte: only the direct-mode switch /d skips the login; any other argument opens the login
		// form first (each form the program opens is closed here, and the first one's name kept).
		[Fact]
		public void IntegraBusDitte_ArgumentOtherThanDirectAsksForLogin()
		{
			TestDatabase.Crea();
			ClsException.SetMessaggiArray(true);
			string aperto = null;
			Timer timer = new Timer { Interval = 500 };
			timer.Tick += (s, e) =>
			{
				if (Application.OpenForms.Count == 0) return;
				if (aperto == null) aperto = Application.OpenForms[0].GetType().Name;
				Application.Exit();
			};
			try
			{
				timer.Start();
				Type program = typeof(QuateRa.frmAssociaDitte).Assembly.GetType("QuateRa.Program");
				TestDatabase.Chiama(program, "Main", new object[] { new[] { "/x" } });
				Assert.Equal("FrmLogin", aperto);
			}
			finally
			{
				timer.Dispose();
				ClsException.GetListaMessaggiErrore(true);
			}
		}

		// 039 IntegraBusDitte: frmAssociaDitte links an ERP company to an archive company (BUS_Ditte). The ERP
		// database is the connection in BUS_Connessioni; its company list is read with that connection's
		// password, which is keyed on licence data a new database lacks, so the test hands the combo the ERP
		// company as that read returns it.
		[Fact]
		public void IntegraBusDitte_LinksErpCompanyToArchiveCompany()
		{
			string db = TestDatabase.Crea();
			TestDatabase.Esegui(db, "INSERT INTO BUS_Connessioni (AziendaBusiness, Descrizione, Server, DB, TipoDatabase, TipoArcProc) VALUES (@a, @d, @s, @n, @t, @p)",
				new SqlParameter("@a", "ERP01"), new SqlParameter("@d", "ERP di prova"), new SqlParameter("@s", TestDatabase.Server),
				new SqlParameter("@n", "ERP01"), new SqlParameter("@t", "SQLSERVER"), new SqlParameter("@p", "N"));
			ClsException.SetMessaggiArray(true);
			try
			{
				using (QuateRa.frmAssociaDitte form = new QuateRa.frmAssociaDitte())
				{
					form.Show();
					RadDropDownList aziende = TestDatabase.Campo<RadDropDownList>(form, "cmbAziendBusiness");
					aziende.SelectedValue = "ERP01";
					Assert.Equal("ERP01", aziende.SelectedValue);
					Assert.Contains("Non è stato possibile effettuare la connessione al db: ERP01", ClsException.GetListaMessaggiErrore(true));
					ClsException.SetMessaggiArray(true);
					RadDropDownList ditteErp = TestDatabase.Campo<RadDropDownList>(form, "cmbDittaBusness");
					ditteErp.DataSource = new Lanveren.BusinessObject.GestoreFramework.ClsTabanaz.tabanaz_Collection { new Lanveren.BusinessObject.GestoreFramework.ClsTabanaz { CodDitt = "AZ1", Tb_Azrags1 = "Azienda uno" } };
					ditteErp.SelectedValue = "AZ1";
					RadDropDownList ditteBF = TestDatabase.Campo<RadDropDownList>(form, "cmbDittaBF");
					ditteBF.SelectedValue = "DEFAULT";
					Assert.Equal("DEFAULT", ditteBF.SelectedValue);

					TestDatabase.Chiama(form, "btnAssocia_Click", form, EventArgs.Empty);
				}
				Assert.Equal(1, Convert.ToInt32(TestDatabase.Esegui(db, "SELECT COUNT(*) FROM BUS_Ditte WHERE DittaBed = 'DEFAULT' AND AziendaBusiness = 'ERP01' AND DittaBusiness = 'AZ1'")));
			}
			finally
			{
				ClsException.GetListaMessaggiErrore(true);
			}
		}
	}
}
