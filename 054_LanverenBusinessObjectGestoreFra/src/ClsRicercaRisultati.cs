/*
 * Holds one category's search outcome: its code and name, match count, permission, result rows as
 * a DataTable and a detail text.
 */
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsRicercaRisultati
    {
        public int codCategoria { get; set; }
        public string Categoria { get; set; }

        public int numElementiTrovati { get; set; }

        public ClsStrutture.enumPermessi permesso { get; set; }
        public DataTable dtCategoria { get; set; }
        public string Dettaglio { get; set; }

    }
}
