using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// ENTITà 'HH_Clienti_GetDoc'
    /// - Tabella di tipo Vista    'Lanveren.BusinessFile.Accessodb'
    /// </summary>
    public class HH_Clienti_GetDoc_Validation
    {
        /// <summary>
        /// Empty constructor; the class holds no validation rules.
        /// </summary>
        public HH_Clienti_GetDoc_Validation()
        {
        }
    }
}
