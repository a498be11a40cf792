/*
 * Holds one notification's arrival date, type, identifier, message id and file name, all kept as
 * strings.
 */
namespace Lanveren.BusinessObject.GestoreFramework
{
    public class FattureElettronicheNotificheDettaglio
    {
        public string DataArrivo { get; set; }
        public string TipoNotifica { get; set; }
        public string IdentificativoNotifica { get; set; }
        public string MessaggioId { get; set; }
        public string NomeFile { get; set; }

        /// <summary>
        /// This is the only constructor, so every instance must be created with all five values in
        /// property order; the properties can still be changed afterwards.
        /// </summary>
        public FattureElettronicheNotificheDettaglio(
            string _DataArrivo,
            string _TipoNotifica, 
            string _IdentificativoNotifica, 
            string _MessaggioId,
            string _NomeFile
            )
        {
            this.DataArrivo = _DataArrivo;
            this.TipoNotifica = _TipoNotifica;
            this.IdentificativoNotifica = _IdentificativoNotifica;
            this.MessaggioId = _MessaggioId;
            this.NomeFile = _NomeFile;
        }
    }
}
