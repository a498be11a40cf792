namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// One purchased module. NumUtenti starts at 0 and accepts any int, including negative values,
    /// because no range is checked here.
    /// </summary>
    public class ClsDatiModulo
    {
        /// <summary>
        /// Proprietà che restituisce il codice del Modulo
        /// </summary>
        public string CodModulo
        {
            get { return codModulo; }
            set { codModulo = value; }
        }
        /// <summary>
        /// Proprietà che restituisce il numero degli Utenti per Modulo 	
        /// </summary>
        public int NumUtenti
        {
            get { return numUtenti; }
            set { numUtenti = value; }
        }
        private string codModulo;
        private int numUtenti;
    }
}
