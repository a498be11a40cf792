namespace Lanveren.BusinessObject.Utilities.Utility
{
    public class ClsFiltroFatturaElettronica
    {
        public object Value { get; set; }

        public object Value1 { get; set; }

        public TipoFiltro TipoFiltro { get; set; }

        public NomeColonna Campo { get; set; }  
        
        private bool _TipoCampoData = false;
        /// <summary>
        /// Se è un campo di tipo data può supportare l filtro di tipo between da a.
        /// </summary>
        public bool TipoCampoData {
            get
            {
                return _TipoCampoData;
            }
            set
            {
                _TipoCampoData = value;
            }
        }
        
    }
}
