using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Plain holder for licence data with no validation. Every field starts as null, including
    /// ModuliAcquistati, so a list must be assigned before modules are added.
    /// </summary>
    public class ClsDatiLicenza
    {
        #region Dati Cliente
        /// <summary>
        /// Proprietà che restituisce la ragione sociale del Cliente
        /// </summary>
        public string RagSocCliente
        {
            get { return ragSocCliente; }
            set { ragSocCliente = value; }
        }
        /// <summary>
        /// Proprietà che restituisce la Partita Iva del Cliente
        /// </summary>
        public string PivaCliente
        {
            get { return pivaCliente; }
            set { pivaCliente = value; }
        }
        /// <summary>
        /// Proprietà che restituisce il comune del Cliente
        /// </summary>
        public string ComuneCliente
        {
            get { return comuneCliente; }
            set { comuneCliente = value; }
        }
        /// <summary>
        /// Proprietà che restituisce la provincia del Cliente
        /// </summary>
        public string ProvCliente
        {
            get { return provCliente; }
            set { provCliente = value; }
        }
        #endregion

        #region Dati Rivenditore
        /// <summary>
        /// Proprietà che restituisce la ragione sociale del Rivenditore
        /// </summary>
        public string RagSocRivenditore
        {
            get { return ragSocRivenditore; }
            set { ragSocRivenditore = value; }
        }
        /// <summary>
        /// Proprietà che restituisce la Partita Iva del Rivenditore
        /// </summary>
        public string PivaRivenditore
        {
            get { return pivaRivenditore; }
            set { pivaRivenditore = value; }
        }
        /// <summary>
        /// Proprietà che restituisce il comune del Rivenditore
        /// </summary>
        public string ComuneRivenditore
        {
            get { return comuneRivenditore; }
            set { comuneRivenditore = value; }
        }
        /// <summary>
        /// Proprietà che restituisce la provincia del Rivenditore
        /// </summary>
        public string ProvRivenditore
        {
            get { return provRivenditore; }
            set { provRivenditore = value; }
        }
        #endregion

        /// <summary>
        /// Proprietà che restituisce la versione del programma
        /// </summary>
        public string VersioneProgramma
        {
            // The version is kept as text, so comparing it as a string is not numeric: "10" sorts
            // before "9".
            get { return versioneProgramma; }
            set { versioneProgramma = value; }
        }
        /// <summary>
        /// Proprietà che restituisce il codice della Licenza
        /// </summary>
        public string Codice
        {
            get { return _codice; }
            set { _codice = value; }
        }
        /// <summary>
        /// Proprietà che restituisce la lista dei Moduli acquistati con la Chiave di licenza	
        /// </summary>
        public List<ClsDatiModulo> ModuliAcquistati
        {
            // The list itself is returned, not a copy. Adding or removing items through this
            // property changes this licence's modules.
            get { return moduliAcquistati; }
            set { moduliAcquistati = value; }
        }

        /// <summary>
        /// Proprietà che restituisce la data di scadenza
        /// </summary>
        public string DataScadenza
        {
            // The expiry date is kept as text. No format is enforced and nothing is parsed here,
            // so comparing two dates as strings only orders them correctly if their format allows
            // it.
            get { return dataScadenza; }
            set { dataScadenza = value; }
        }
        /// <summary>
        /// Proprietà che restituisce l'indice di controllo per la decodifica del Codice della licenza 
        /// </summary>
        public string CodiceControllo
        {
            // Stored exactly as assigned. This class never checks it against Codice.
            get { return codiceControllo; }
            set { codiceControllo = value; }
        }
        private string ragSocCliente;
        private string pivaCliente;
        private string comuneCliente;
        private string provCliente;
        private string ragSocRivenditore;
        private string pivaRivenditore;
        private string comuneRivenditore;
        private string provRivenditore;
        private string versioneProgramma;
        private string _codice;
        private List<ClsDatiModulo> moduliAcquistati;
        private string dataScadenza;
        private string codiceControllo;
    }
}
