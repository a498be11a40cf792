/*
 * A dialog that lets the logged-in user replace their password. The constructor builds the
 * controls, swaps in localized captions and shows ClsFramework.Login in a read-only box. On OK,
 * btnAccedi_Click checks that the two new entries match, re-validates the old password and runs
 * the complexity check. It then loads the current user, stores the new password, clears
 * ObbligoCambioPwd and saves. bPwdCambiata becomes true only on that path.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using System.Xml.Serialization;
namespace Login
{
	public class frm_CambioPassword : VELTADEX_RadForm
	{
		/// <summary>
		/// Starts false. Annulla and every failed check leave it false.
		/// </summary>
		public bool bPwdCambiata;

		private System.ComponentModel.IContainer components;

		private Telerik.WinControls.UI.RadPanel radPanel1;

		private Telerik.WinControls.UI.RadLabel lblNomeUtente;

		private Telerik.WinControls.UI.RadLabel lblPassword;

		private Telerik.WinControls.UI.RadLabel lblConfermaPassword;

		private Telerik.WinControls.UI.RadTextBox txtPasswordNewConferma;

		private Telerik.WinControls.UI.RadLabel lblNuovaPassword;

		private Telerik.WinControls.UI.RadTextBox txtPasswordNew;

		private Telerik.WinControls.UI.RadButton btnAnnulla;

		private Telerik.WinControls.UI.RadButton btnAccedi;

		private Telerik.WinControls.UI.RadTextBox txtPasswordOld;

		private Telerik.WinControls.UI.RadTextBox txtUtente;

		public frm_CambioPassword()
		{
			this.InitializeComponent();
			// Must follow InitializeComponent, because it overwrites captions on controls that
			// have to exist already.
			this.InitializeDesignComponent();
			this.txtUtente.Text = ClsFramework.Login;
		}

		public void InitializeDesignComponent()
		{
			// The finally block restores the cursor even if a GetMsg lookup throws. Captions after
			// the failing one keep their designer text.
			Cursor.Current = Cursors.WaitCursor;
			try
			{
				this.btnAccedi.Text = base.GetMsg("7156D7A9-6885-4653-A464-638EB0899EDD");
				this.btnAnnulla.Text = base.GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
				this.lblConfermaPassword.Text = base.GetMsg("F2BC0CA1-B29A-4FF3-AA4B-95B3188C73AC");
				this.lblNomeUtente.Text = base.GetMsg("00213629-0747-49A3-9C35-C12D9BC752E6");
				this.lblNuovaPassword.Text = base.GetMsg("6D829A1A-E744-45B6-B097-B09FE1E6D234");
				this.lblPassword.Text = base.GetMsg("E511729A-B915-4675-84BE-BC0185F6FBEE");
			}
			catch (Exception exception)
			{
				ClsException.GestException(exception.ToString(), enumErrorType.Info, "InitializeDesignComponent");
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
		}

		private void btnAnnulla_Click(object sender, EventArgs e)
		{
			base.Close();
		}

		private void btnAccedi_Click(object sender, EventArgs e)
		{
			try
			{
				// An exact string comparison. A mismatch stops here, before the stored account is
				// consulted.
				if (this.txtPasswordNew.Text != this.txtPasswordNewConferma.Text)
				{
					ClsException.GestException(enumErrore.Err_Cambio_Password_Conf, enumErrorType.Info, new string[0]);
				}
				else
				{
					bool flag = false;
					bool flag2 = false;
					// Re-checks the old password for the current login and company code. The
					// values written to flag and flag2 are not read afterwards.
					if (!ClsSecurity.ValidaLoginBusinessFile(ClsFramework.Login, this.txtPasswordOld.Text, ClsFramework.CodiceDitta, out flag, true, true, ClsStrutture.enumTipoProvenienzaLog.Login, ref flag2))
					{
						ClsException.GestException(enumErrore.Err_Utente_PWD_Scaduta, enumErrorType.Info, new string[0]);
					}
					else
					{
						bool flag3 = false;
						string messaggioErrore = "";
						// Both a false return and a false flag3 are rejected, and messaggioErrore
						// is shown in either case.
						if (!ClsEncryptionSecurity.ChkComplessitaPWD(this.txtPasswordNew.Text, ClsFramework.Login, true, ref flag3, ref messaggioErrore))
						{
							ClsException.GestException(messaggioErrore, enumErrorType.Info, "btnAccedi_Click");
						}
						else if (!flag3)
						{
							ClsException.GestException(messaggioErrore, enumErrorType.Info, "btnAccedi_Click");
						}
						else
						{
							ClsUtenti clsUtenti = new ClsUtenti();
							clsUtenti.GetUtenteCorrente();
							clsUtenti.Password = this.txtPasswordNew.Text;
							clsUtenti.ObbligoCambioPwd = false;
							clsUtenti.SetUtente();
							ClsException.GestException(enumErrore.Err_Password_Cambiata, enumErrorType.Warning, new string[0]);
							// Set before Close, so it is already true when the dialog returns.
							this.bPwdCambiata = true;
							base.Close();
						}
					}
				}
			}
			catch
			{
				// Any exception from the checks or the save is reported as the generic error.
				ClsException.GestException(enumErrore.Err_Generico, enumErrorType.Info, new string[0]);
			}
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && this.components != null)
			{
				this.components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Tab order runs user, old, new, confirm, OK, Annulla. The three password boxes mask input
		/// with '*'.
		/// </summary>
		private void InitializeComponent()
		{
			this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
			this.lblNomeUtente = new Telerik.WinControls.UI.RadLabel();
			this.lblPassword = new Telerik.WinControls.UI.RadLabel();
			this.lblConfermaPassword = new Telerik.WinControls.UI.RadLabel();
			this.txtPasswordNewConferma = new Telerik.WinControls.UI.RadTextBox();
			this.lblNuovaPassword = new Telerik.WinControls.UI.RadLabel();
			this.txtPasswordNew = new Telerik.WinControls.UI.RadTextBox();
			this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
			this.btnAccedi = new Telerik.WinControls.UI.RadButton();
			this.txtPasswordOld = new Telerik.WinControls.UI.RadTextBox();
			this.txtUtente = new Telerik.WinControls.UI.RadTextBox();
			((System.ComponentModel.ISupportInitialize)this.radPanel1).BeginInit();
			this.radPanel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.lblNomeUtente).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.lblPassword).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.lblConfermaPassword).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtPasswordNewConferma).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.lblNuovaPassword).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtPasswordNew).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.btnAnnulla).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.btnAccedi).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtPasswordOld).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtUtente).BeginInit();
			((System.ComponentModel.ISupportInitialize)this).BeginInit();
			base.SuspendLayout();
			this.radPanel1.Controls.Add(this.lblNomeUtente);
			this.radPanel1.Controls.Add(this.lblPassword);
			this.radPanel1.Controls.Add(this.lblConfermaPassword);
			this.radPanel1.Controls.Add(this.txtPasswordNewConferma);
			this.radPanel1.Controls.Add(this.lblNuovaPassword);
			this.radPanel1.Controls.Add(this.txtPasswordNew);
			this.radPanel1.Controls.Add(this.btnAnnulla);
			this.radPanel1.Controls.Add(this.btnAccedi);
			this.radPanel1.Controls.Add(this.txtPasswordOld);
			this.radPanel1.Controls.Add(this.txtUtente);
			this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.radPanel1.Location = new System.Drawing.Point(0, 0);
			this.radPanel1.Name = "radPanel1";
			this.radPanel1.Size = new System.Drawing.Size(352, 220);
			this.radPanel1.TabIndex = 15;
			this.lblNomeUtente.Location = new System.Drawing.Point(12, 20);
			this.lblNomeUtente.Name = "lblNomeUtente";
			this.lblNomeUtente.Size = new System.Drawing.Size(79, 19);
			this.lblNomeUtente.TabIndex = 10;
			this.lblNomeUtente.Text = "Nome utente";
			this.lblNomeUtente.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
			this.lblPassword.Location = new System.Drawing.Point(12, 50);
			this.lblPassword.Name = "lblPassword";
			this.lblPassword.Size = new System.Drawing.Size(58, 19);
			this.lblPassword.TabIndex = 12;
			this.lblPassword.Text = "Password";
			this.lblPassword.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
			this.lblConfermaPassword.Location = new System.Drawing.Point(12, 110);
			this.lblConfermaPassword.Name = "lblConfermaPassword";
			this.lblConfermaPassword.Size = new System.Drawing.Size(115, 19);
			this.lblConfermaPassword.TabIndex = 16;
			this.lblConfermaPassword.Text = "Conferma password";
			this.lblConfermaPassword.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
			this.txtPasswordNewConferma.Location = new System.Drawing.Point(133, 103);
			this.txtPasswordNewConferma.Name = "txtPasswordNewConferma";
			this.txtPasswordNewConferma.PasswordChar = '*';
			this.txtPasswordNewConferma.RootElement.ControlBounds = new System.Drawing.Rectangle(133, 103, 100, 20);
			this.txtPasswordNewConferma.RootElement.StretchVertically = true;
			this.txtPasswordNewConferma.Size = new System.Drawing.Size(186, 23);
			this.txtPasswordNewConferma.TabIndex = 3;
			this.lblNuovaPassword.Location = new System.Drawing.Point(12, 80);
			this.lblNuovaPassword.Name = "lblNuovaPassword";
			this.lblNuovaPassword.Size = new System.Drawing.Size(97, 19);
			this.lblNuovaPassword.TabIndex = 14;
			this.lblNuovaPassword.Text = "Nuova password";
			this.lblNuovaPassword.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
			this.txtPasswordNew.Location = new System.Drawing.Point(133, 74);
			this.txtPasswordNew.Name = "txtPasswordNew";
			this.txtPasswordNew.PasswordChar = '*';
			this.txtPasswordNew.RootElement.ControlBounds = new System.Drawing.Rectangle(133, 74, 100, 20);
			this.txtPasswordNew.RootElement.StretchVertically = true;
			this.txtPasswordNew.Size = new System.Drawing.Size(186, 23);
			this.txtPasswordNew.TabIndex = 2;
			this.btnAnnulla.Location = new System.Drawing.Point(240, 187);
			this.btnAnnulla.Name = "btnAnnulla";
			this.btnAnnulla.RootElement.ControlBounds = new System.Drawing.Rectangle(240, 187, 110, 24);
			this.btnAnnulla.Size = new System.Drawing.Size(100, 24);
			this.btnAnnulla.TabIndex = 5;
			this.btnAnnulla.Text = "Annulla";
			this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
			this.btnAccedi.Location = new System.Drawing.Point(134, 187);
			this.btnAccedi.Name = "btnAccedi";
			this.btnAccedi.Size = new System.Drawing.Size(100, 24);
			this.btnAccedi.TabIndex = 4;
			this.btnAccedi.Text = "OK";
			this.btnAccedi.Click += new System.EventHandler(this.btnAccedi_Click);
			this.txtPasswordOld.Location = new System.Drawing.Point(133, 45);
			this.txtPasswordOld.Name = "txtPasswordOld";
			this.txtPasswordOld.PasswordChar = '*';
			this.txtPasswordOld.RootElement.ControlBounds = new System.Drawing.Rectangle(133, 45, 100, 20);
			this.txtPasswordOld.RootElement.StretchVertically = true;
			this.txtPasswordOld.Size = new System.Drawing.Size(186, 23);
			this.txtPasswordOld.TabIndex = 1;
			this.txtUtente.Location = new System.Drawing.Point(133, 16);
			this.txtUtente.Name = "txtUtente";
			this.txtUtente.ReadOnly = true;
			this.txtUtente.RootElement.ControlBounds = new System.Drawing.Rectangle(133, 16, 100, 20);
			this.txtUtente.RootElement.Enabled = false;
			this.txtUtente.RootElement.StretchVertically = true;
			this.txtUtente.Size = new System.Drawing.Size(186, 23);
			this.txtUtente.TabIndex = 0;
			base.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
			base.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			base.ClientSize = new System.Drawing.Size(352, 220);
			base.Controls.Add(this.radPanel1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			base.MaximizeBox = false;
			base.MinimizeBox = false;
			base.Name = "frm_CambioPassword";
			base.RootElement.ApplyShapeToControl = true;
			base.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Cambio password";
			((System.ComponentModel.ISupportInitialize)this.radPanel1).EndInit();
			this.radPanel1.ResumeLayout(false);
			this.radPanel1.PerformLayout();
			((System.ComponentModel.ISupportInitialize)this.lblNomeUtente).EndInit();
			((System.ComponentModel.ISupportInitialize)this.lblPassword).EndInit();
			((System.ComponentModel.ISupportInitialize)this.lblConfermaPassword).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtPasswordNewConferma).EndInit();
			((System.ComponentModel.ISupportInitialize)this.lblNuovaPassword).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtPasswordNew).EndInit();
			((System.ComponentModel.ISupportInitialize)this.btnAnnulla).EndInit();
			((System.ComponentModel.ISupportInitialize)this.btnAccedi).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtPasswordOld).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtUtente).EndInit();
			((System.ComponentModel.ISupportInitialize)this).EndInit();
			base.ResumeLayout(false);
		}
	}
}
