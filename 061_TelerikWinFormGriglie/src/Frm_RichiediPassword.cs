/*
 * Shows a password prompt whose layout and check depend on whether a login was passed to the
 * constructor. With a login, the password is typed twice and the first box is kept as the new
 * password. Without one, the typed text must match the current user's stored password. The caller
 * reads the outcome through GetProcedi and GetNuovaPassword once the form has closed; they stay
 * false and null unless OK succeeds.
 */
using System;
using System.Windows.Forms;

using Telerik.WinControls.UI;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Asks for a password before an operation goes on. Without a login the user confirms with his own
    /// password (GetProcedi); with a login (from the users' screen) a new password for that login is
    /// typed twice (GetNuovaPassword).
    /// </summary>
    public class Frm_RichiediPassword : VELTADEX_RadForm
    {
        private readonly string loginNuovaPassword;
        private ClsStrutture.enumProvenienzaFormRichiestaPassword provenienza;
        /// <summary>
        /// Only a successful OK sets this to true; Annulla or closing the window leaves it false.
        /// </summary>
        private bool bProcedi = false;
        private string nuovaPassword = null;

        private RadLabel lblPassword;
        private RadTextBox txtPassword;
        private RadLabel lblConferma;
        private RadTextBox txtConferma;
        private RadButton btnOk;
        private RadButton btnAnnulla;

        public Frm_RichiediPassword() : this(null) { }

        public Frm_RichiediPassword(string login)
        {
            loginNuovaPassword = login;
            InitializeComponent();
        }

        /// <summary>
        /// The confirmation label and box are visible only when a login was given, so this must run
        /// after loginNuovaPassword is set, as the constructor does.
        /// </summary>
        private void InitializeComponent()
        {
            bool nuova = loginNuovaPassword != null;
            this.lblPassword = new RadLabel { Text = nuova ? "Nuova password per " + loginNuovaPassword : "Password", Location = new System.Drawing.Point(12, 14), AutoSize = true };
            this.txtPassword = new RadTextBox { Name = "txtPassword", PasswordChar = '*', Location = new System.Drawing.Point(12, 36), Size = new System.Drawing.Size(260, 22) };
            this.lblConferma = new RadLabel { Text = "Conferma password", Location = new System.Drawing.Point(12, 64), AutoSize = true, Visible = nuova };
            this.txtConferma = new RadTextBox { Name = "txtConferma", PasswordChar = '*', Location = new System.Drawing.Point(12, 86), Size = new System.Drawing.Size(260, 22), Visible = nuova };
            this.btnOk = new RadButton { Name = "btnOk", Text = "OK", Location = new System.Drawing.Point(116, 120), Size = new System.Drawing.Size(75, 24) };
            this.btnAnnulla = new RadButton { Name = "btnAnnulla", Text = "Annulla", Location = new System.Drawing.Point(197, 120), Size = new System.Drawing.Size(75, 24) };
            this.btnOk.Click += this.btnOk_Click;
            this.btnAnnulla.Click += this.btnAnnulla_Click;
            this.Controls.AddRange(new Control[] { lblPassword, txtPassword, lblConferma, txtConferma, btnOk, btnAnnulla });
            this.AcceptButton = btnOk;
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.ClientSize = new System.Drawing.Size(284, 156);
            this.Name = "Frm_RichiediPassword";
            this.Text = "Password";
        }

        public void SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword provenienzaChiamata)
        {
            provenienza = provenienzaChiamata;
        }

        public bool GetProcedi() { return bProcedi; }

        public string GetNuovaPassword() { return nuovaPassword; }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                if (loginNuovaPassword != null)
                {
                    // An empty first box is refused before ValidaPassword is asked about the two
                    // texts; on refusal the form stays open and both boxes keep their text.
                    if (string.IsNullOrEmpty(txtPassword.Text) || !ClsSecurity.ValidaPassword(txtPassword.Text, txtConferma.Text))
                    {
                        ClsException.GestException("Le due password non coincidono.", enumErrorType.ATTENZIONE, "btnOk_Click");
                        return;
                    }
                    nuovaPassword = txtPassword.Text;
                    bProcedi = true;
                }
                else
                {
                    // A missing user record counts as a wrong password; otherwise the typed text
                    // is compared with what ClsCrypt.GetPasswordDecrypt returns for the login and
                    // its stored password.
                    Utenti utente = Utenti.GetByPk(ClsFramework.Login);
                    if (utente == null || txtPassword.Text != ClsCrypt.GetPasswordDecrypt(ClsFramework.Login, utente.Password))
                    {
                        ClsException.GestException("Password errata.", enumErrorType.ATTENZIONE, "btnOk_Click");
                        txtPassword.Text = "";
                        return;
                    }
                    bProcedi = true;
                }
                this.Close();
            }
            catch (Exception ex)
            {
                // Any exception is reported and the result fields keep their earlier values.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnOk_Click");
            }
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            bProcedi = false;
            nuovaPassword = null;
            this.Close();
        }
    }
}
