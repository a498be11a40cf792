/*
 * Declares an empty validation class for Protocollo that has only a parameterless constructor.
 */
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
    #region " class Protocollo_Validation "

    public class Protocollo_Validation
    {
        public Protocollo_Validation()
        {
        }
    }
    #endregion
}
