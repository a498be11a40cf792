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

        /// <summary>
        /// La data (gg/mm/aaaa) e l'ora (hh:mm:ss) correnti, lette una volta sola, come i log dei
        /// programmi batch le scrivono (036: nome del file degli errori di avvio e intestazione).
        /// </summary>
        public static void GetDataCompleta(ref string data, ref string ora)
        {
            System.DateTime adesso = System.DateTime.Now;
            data = adesso.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture);
            ora = adesso.ToString("HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Il nome di file con ogni carattere non valido nei nomi di file sostituito da "_"
        /// (gli allegati e gli esporti salvati sul disco).
        /// </summary>
        public static string GetPathCharsChek(string nome)
        {
            return string.Join("_", (nome ?? string.Empty).Split(System.IO.Path.GetInvalidFileNameChars()));
        }
    }
}
