using System.Reflection;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using Xunit;

namespace MainProgram.Tests
{
	// The login (042) and the password change on a new database, which holds no licence.
	public class LoginTests
	{
		internal static T Campo<T>(object form, string nome)
		{
			return (T)form.GetType().GetField(nome, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form);
		}

		// A click on the control, as the user's click raises it.
		internal static void Clic(Control c)
		{
			typeof(Control).GetMethod("OnClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(c, new object[] { System.EventArgs.Empty });
		}

		// The user and company of a session, as a successful sign-in leaves them (the tests start behind the login).
		internal static void Utente(string login, string ditta)
		{
			typeof(ClsFramework).GetField("gLogin", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, login);
			ClsFramework.gCodiceDitta = ditta;
		}

		[Fact]
		public void Login_RefusesWithoutLicence()
		{
			TestDatabase.Crea();
			try
			{
				using (Login.FrmLogin login = new Login.FrmLogin(false))
				{
					login.Show();
					Application.DoEvents();
					// Messages are kept in the list rather than shown (the form's load turned showing on).
					ClsException.SetMessaggiArray(true);
					// The load filled the companies and languages from the database.
					Assert.Equal("DEFAULT", Campo<RadDropDownList>(login, "cmbCodiceDitta").SelectedValue);
					Campo<RadTextBox>(login, "txtUtente").Text = "Admin";
					Clic(Campo<RadButton>(login, "btnAccedi"));

					Assert.False(login.GetAttivaProgramma());
					Assert.Equal(string.Empty, ClsFramework.Login);
					Assert.Contains(ClsException.GetListaMessaggiErrore(),
						e => e.Descrizione == clsErrori.GetErrorDescription(enumErrore.clsSecurity_ErrDatiLicenzaMancantiDataBase));
				}
			}
			finally
			{
				ClsException.GetListaMessaggiErrore(true);
			}
		}

		[Fact]
		public void CambioPassword_ChecksConfirmationRulesAndOldPassword()
		{
			string db = TestDatabase.Crea();
			Utente("Admin", "DEFAULT");
			ClsException.SetMessaggiArray(true);
			try
			{
				// Without the licensed privacy module the complexity rules let every password through.
				bool ok = false;
				string motivo = "";
				Assert.True(ClsEncryptionSecurity.ChkComplessitaPWD("abc", "Admin", true, ref ok, ref motivo));
				Assert.True(ok);

				using (Login.frm_CambioPassword form = new Login.frm_CambioPassword())
				{
					form.Show();
					ClsException.SetMessaggiArray(false);
					Assert.Equal("Admin", Campo<RadTextBox>(form, "txtUtente").Text);
					Campo<RadTextBox>(form, "txtPasswordOld").Text = "";
					Campo<RadTextBox>(form, "txtPasswordNew").Text = "Nuova_2026";
					Campo<RadTextBox>(form, "txtPasswordNewConferma").Text = "Diversa_2026";
					Clic(Campo<RadButton>(form, "btnAccedi"));
					Assert.False(form.bPwdCambiata);
					Assert.Contains(ClsException.GetListaMessaggiErrore(), e => e.Descrizione == clsErrori.GetErrorDescription(enumErrore.Err_Cambio_Password_Conf));

					// Matching entries: the old password is checked through the login validation, which
					// needs the licence's key to compare passwords, so with no licence the change is refused.
					Campo<RadTextBox>(form, "txtPasswordNewConferma").Text = "Nuova_2026";
					Clic(Campo<RadButton>(form, "btnAccedi"));
					Assert.False(form.bPwdCambiata);
					Assert.Contains(ClsException.GetListaMessaggiErrore(), e => e.Descrizione == clsErrori.GetErrorDescription(enumErrore.Err_Utente_PWD_Scaduta));
				}
				Assert.Equal("S", TestDatabase.Valore(db, "SELECT ObbligoCambioPwd FROM Utenti WHERE Login = 'Admin'"));
				Assert.Equal("", TestDatabase.Valore(db, "SELECT Password FROM Utenti WHERE Login = 'Admin'"));
			}
			finally
			{
				ClsException.GetListaMessaggiErrore(true);
				Utente(string.Empty, null);
			}
		}
	}
}
