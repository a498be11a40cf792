using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : VELTADEX_RadForm
    {
        /// <summary>
        /// Codici dei tipi elaborazione lotti
        /// </summary>
        private enum enumTipoElaborazioneLotti
        {
            /// <summary>
            /// Values start at 1, so the default value 0 matches no processing kind.
            /// </summary>
            INVIO = 1,
            AGGIORNAMENTO = 2
        }
    }
}
