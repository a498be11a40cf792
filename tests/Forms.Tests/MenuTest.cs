using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using BusinessFile;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using MainProgram.Tests;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Xunit;

namespace Forms.Tests
{
	// The main window (022) as after a successful sign-in (behind the login and licence check); screens opened by its
	// menu items; a dialog gets the test's action when it shows (then it is closed), other dialogs are closed at once.
	public abstract class MenuTest : IDisposable
	{
		protected readonly string db;
		protected readonly frmMDI mdi;
		protected readonly List<string> errori = new List<string>(), dialoghi = new List<string>();
		readonly System.Threading.ThreadExceptionEventHandler gestore;
		readonly Timer chiudiDialoghi = new Timer { Interval = 200 };
		readonly Dictionary<Type, Action<Form>> azioni = new Dictionary<Type, Action<Form>>();
		readonly HashSet<Form> occupati = new HashSet<Form>();

		protected MenuTest()
		{
			db = TestDatabase.Crea();
			typeof(ClsFramework).GetField("gLogin", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, "Admin");
			ClsFramework.gCodiceDitta = "DEFAULT";
			typeof(ClsFramework).GetField("gIsAmministratore", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, true);
			ClsException.SetMessaggiArray(true);
			chiudiDialoghi.Tick += (s, e) =>
			{
				foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal && !occupati.Contains(f)).ToList())
				{
					Action<Form> azione;
					if (azioni.TryGetValue(f.GetType(), out azione))
					{
						// Run after this tick, so that dialogs the action opens are still closed by later ticks.
						azioni.Remove(f.GetType());
						occupati.Add(f);
						f.BeginInvoke((Action)(() =>
						{
							try { azione(f); }
							catch (Exception ex) { errori.Add(f.GetType().Name + ": " + ex.GetBaseException().Message); }
							occupati.Remove(f);
						}));
						continue;
					}
					// The texts the dialog showed are kept for the messages of a failing test.
					dialoghi.Add(string.Join(" ", f.Controls.Cast<Control>().Select(c => c.Text)));
					if (!f.IsDisposed && f.Visible) f.Close();
					if (!f.IsDisposed && f.Visible) { errori.Add(f.GetType().Name + " refused to close"); f.Dispose(); }
				}
			};
			chiudiDialoghi.Start();
			gestore = (s, e) => errori.Add(e.Exception.GetBaseException().Message);
			Application.ThreadException += gestore;
			frmSplashScreen.form = (frmSplashScreen)Activator.CreateInstance(typeof(frmSplashScreen), true);
			mdi = new frmMDI();
			mdi.Load -= (EventHandler)Delegate.CreateDelegate(typeof(EventHandler), mdi, "frmMDI_Load");
			mdi.Show();
			Application.DoEvents();
			ClsException.SetMessaggiArray(true);
		}

		public virtual void Dispose()
		{
			Application.ThreadException -= gestore;
			typeof(frmMDI).GetField("isForzaUscitaMdi", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(mdi, true);
			mdi.Close();
			mdi.Dispose();
			chiudiDialoghi.Dispose();
			ClsException.GetListaMessaggiErrore(true);
			typeof(ClsFramework).GetField("gLogin", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, string.Empty);
			ClsFramework.gCodiceDitta = null;
		}

		protected static T Campo<T>(object form, string nome)
		{
			return (T)form.GetType().GetField(nome, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(form);
		}

		protected static void Esegui(object form, string metodo)
		{
			form.GetType().GetMethod(metodo, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { form, EventArgs.Empty });
			Application.DoEvents();
		}

		// Text typed into a control and confirmed (its bindings written, as on leaving the field).
		protected static void Scrivi(Control c, object valore)
		{
			if (c is ListControl l) l.SelectedValue = valore; else c.Text = (string)valore;
			foreach (Binding b in c.DataBindings) b.WriteValue();
		}

		// The action to run on dialog T when it shows.
		protected void Dialogo<T>(Action<T> azione) where T : Form
		{
			Dialogo(typeof(T), f => azione((T)f));
		}

		protected void Dialogo(Type tipo, Action<Form> azione)
		{
			azioni[tipo] = azione;
		}

		protected void Menu(string voce)
		{
			typeof(frmMDI).GetMethod(voce + "_Click", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(mdi, new object[] { mdi, EventArgs.Empty });
			Application.DoEvents();
		}

		protected string Messaggi()
		{
			return string.Join(" | ", errori.Concat(dialoghi).Concat(ClsException.GetListaMessaggiErrore().Select(m => m.Descrizione.Split('\n')[0])));
		}

		// The screen that the menu item opens (hosted as a document of the main window).
		protected T Apri<T>(string voce) where T : Form
		{
			Menu(voce);
			T form = Application.OpenForms.OfType<T>().LastOrDefault();
			Assert.True(form != null, voce + ": " + Messaggi());
			return form;
		}

		protected object Valore(string sql, params SqlParameter[] parametri)
		{
			return TestDatabase.Valore(db, sql, parametri);
		}
	}
}
