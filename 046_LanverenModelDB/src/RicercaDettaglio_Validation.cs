/*
 * Declares an empty public class with only a parameterless constructor, and suppresses warning
 * 1591 around it.
 */
#pragma warning disable 1591

namespace Lanveren.Model.DB
{
    using System.Data.SqlClient;
    
    
    public class RicercaDettaglio_Validation
    {
        
        public RicercaDettaglio_Validation()
        {
        }
    }
}
#pragma warning restore 1591
