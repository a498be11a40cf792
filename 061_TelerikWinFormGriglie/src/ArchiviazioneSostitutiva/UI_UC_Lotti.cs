/*
 * Displays one lot read-only: SetLotto stores the lot, and WriteLotto copies its descriptive code
 * into the lot box and turns its state code into a localized text. Label captions are swapped for
 * localized messages only at run time, after the designer layout is built. Event data carrying a
 * lot as its new value is also declared here.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie.ArchiviazioneSostitutiva
{
	public partial class UC_Lotti : VELTADEX_UserControl
	{
		ClsASLottiTestata lottoCorrente;

		#region UC_DocumentiCnt

		/// <summary>
		/// class UC_Lotti
		/// </summary>
		/// <logRev>C# 30/10/2014</logRev>
		public UC_Lotti()
		    : base()
		{
			// This call is required by the Windows.Forms Designer.
			this.InitializeComponent();

			// At design time setup stops here, so the designer renders without loading localized
			// messages.
			if (LicenseManager.UsageMode == LicenseUsageMode.Designtime)
				return;

			// Add constructor coding after this line		
			this.InitializeDesignComponent();
		}

		#endregion UC_DocumentiCnt

		#region InitializeDesignComponent

		/// <summary>
		/// InitializeDesignComponent
		/// </summary>
		/// <logRev>C# 30/10/2014</logRev>
		public void InitializeDesignComponent()
		{
			Cursor.Current = Cursors.WaitCursor;

			try
			{
				this.lblStato.Text = base.GetMsg("00115CF3-C874-4247-99D1-7755ECC395F1");
				this.lblLotto.Text = base.GetMsg("C633CE25-72C0-4208-BB4E-B91B590AABA1");
			}
			catch (Exception ex)
			{
				// Failures are reported rather than thrown, so the control still builds with the
				// designer captions.
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
		}
		#endregion InitializeDesignComponent

		/// <summary>
		/// The lot must not be null, because WriteLotto reads its fields without a check; each call
		/// replaces the previous lot.
		/// </summary>
		public void SetLotto(ClsASLottiTestata lotto)
		{
			this.lottoCorrente = lotto;

			WriteLotto();
		}

		private void WriteLotto()
		{
			this.txtLotto.Text = lottoCorrente.CodDescrittivo;

			// Cleared first, so a state other than A, C or F leaves the box empty instead of
			// showing the previous lot's state.
			this.txtStato.Text = "";

			if (lottoCorrente.Stato == "A")
			{
				this.txtStato.Text = base.GetMsg("C571DDCA-AD0B-4F5F-B598-7400D9EE8155");
			}
			if (lottoCorrente.Stato == "C")
			{
				this.txtStato.Text = base.GetMsg("6CE955C4-CD2B-4AE3-B760-FEB5D8EAD30F");
			}
			if (lottoCorrente.Stato == "F")
			{
				this.txtStato.Text = base.GetMsg("B4402735-8364-40D3-8ECD-E01606A8E0BD");
			}
		}

	}


	public class ChangedEventArgs : EventArgs
	{
		public Lanveren.BusinessObject.GestoreFramework.ClsASLottiTestata NewValue { get; set; }
		public ChangedEventArgs(Lanveren.BusinessObject.GestoreFramework.ClsASLottiTestata newValue)
		{
			this.NewValue = newValue; ;
		}
	}
}
