using Lanveren.BusinessObject.Utilities;
namespace TelerikWinFormGriglie
{
    partial class frmRicercaFascicolo : VELTADEX_RadForm
    {
    }
}
