namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Registrazione del componente di visualizzazione delle immagini (VintaSoft). La licenza del
    /// componente non è disponibile: la registrazione viene sempre rifiutata e le funzioni che ne
    /// dipendono (anteprime) restano spente.
    /// </summary>
    public static class ClsUtilityVisualizzatore
    {
        public static bool bRegistrato = false;

        public static bool RegistrazioneVintaSoft(out string strErrore)
        {
            strErrore = "Licenza del componente di visualizzazione non disponibile: registrazione non effettuata.";
            bRegistrato = false;
            return false;
        }
    }
}
