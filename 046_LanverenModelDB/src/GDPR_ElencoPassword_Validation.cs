/*
 * Empty class with only a parameterless constructor; it holds no state.
 */
using System.Data.SqlClient;


namespace Lanveren.Model.DB
{
   public class GDPR_ElencoPassword_Validation
    {
       #region CONSTRUCTORS

        public GDPR_ElencoPassword_Validation() { }
        #endregion
    }
}
