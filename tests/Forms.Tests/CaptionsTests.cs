using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Xunit;

namespace Forms.Tests
{
	// A 061 screen opened from the main window's menu on a new database shows the captions of its designer, which it
	// reads back by code from the screen texts.
	public class CaptionsTests : MenuTest
	{
		[Fact]
		public void RicercaLog_ShowsItsDesignerCaptions()
		{
			frm_RicercaLog form = Apri<frm_RicercaLog>("rdmStrumentiGdprLog");
			Assert.Equal("Esporta", Campo<RadMenuItem>(form, "btnEsporta").Text);
			Assert.Equal("Utente", Campo<RadLabel>(form, "radLabel1").Text);
			Assert.Equal("Nome programma", Campo<RadLabel>(form, "radLabel6").Text);
			Assert.Equal("A", Campo<RadLabel>(form, "lblDataA").Text);
		}
	}
}
