using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie.ArchiviazioneSostitutiva
{
	partial class UC_Lotti
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private IContainer components = null;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.txtLotto = new Telerik.WinControls.UI.RadTextBox();
			this.lblLotto = new Telerik.WinControls.UI.RadLabel();
			this.txtStato = new Telerik.WinControls.UI.RadTextBox();
			this.lblStato = new Telerik.WinControls.UI.RadLabel();
			((System.ComponentModel.ISupportInitialize)(this.txtLotto)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.lblLotto)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtStato)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.lblStato)).BeginInit();
			this.SuspendLayout();
			// 
			// txtLotto
			// 
			this.txtLotto.Enabled = false;
			this.txtLotto.Location = new System.Drawing.Point(76, 9);
			this.txtLotto.Name = "txtLotto";
			this.txtLotto.Size = new System.Drawing.Size(235, 23);
			this.txtLotto.TabIndex = 52;
			this.txtLotto.TabStop = false;
			// 
			// lblLotto
			// 
			this.lblLotto.AutoSize = false;
			this.lblLotto.Location = new System.Drawing.Point(12, 16);
			this.lblLotto.Name = "radLabel7";
			this.lblLotto.Size = new System.Drawing.Size(58, 16);
			this.lblLotto.TabIndex = 51;
			this.lblLotto.Text = "Lotto";
			// 
			// txtStato
			// 
			this.txtStato.Enabled = false;
			this.txtStato.Location = new System.Drawing.Point(76, 38);
			this.txtStato.Name = "txtStato";
			this.txtStato.Size = new System.Drawing.Size(128, 23);
			this.txtStato.TabIndex = 54;
			this.txtStato.TabStop = false;
			// 
			// lblStato
			// 
			this.lblStato.AutoSize = false;
			this.lblStato.Location = new System.Drawing.Point(12, 42);
			this.lblStato.Name = "radLabel1";
			this.lblStato.Size = new System.Drawing.Size(58, 16);
			this.lblStato.TabIndex = 53;
			this.lblStato.Text = "Stato";
			// 
			// UC_Lotti
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.txtStato);
			this.Controls.Add(this.lblStato);
			this.Controls.Add(this.txtLotto);
			this.Controls.Add(this.lblLotto);
			this.Name = "UC_Lotti";
			this.Size = new System.Drawing.Size(336, 86);
			((System.ComponentModel.ISupportInitialize)(this.txtLotto)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.lblLotto)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtStato)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.lblStato)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		private RadTextBox txtLotto;
		private RadLabel lblLotto;
		private RadTextBox txtStato;
		private RadLabel lblStato;
	}

}
