namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Funzioni di supporto della firma digitale.
    /// </summary>
    public static class ClsHelper
    {
        /// <summary>
        /// Il codice fiscale letto dal certificato può avere davanti l'indicazione del paese
        /// ("TINIT-", "IT:"): la toglie, lasciando solo il codice.
        /// </summary>
        public static void EliminaPrefissoCodFiscale(ref string codiceFiscale)
        {
            if (string.IsNullOrEmpty(codiceFiscale))
                return;
            string cf = codiceFiscale.Trim();
            int pos = cf.LastIndexOfAny(new[] { '-', ':' });
            if (pos >= 0 && pos < cf.Length - 1)
                cf = cf.Substring(pos + 1);
            codiceFiscale = cf.Trim();
        }
    }
}
