/*
 * Empty class with only a parameterless constructor; it holds no state and no checks.
 */
using System.Data.SqlClient;


namespace Lanveren.Model.DB
{
   public class FW_UtenteFunzioneAccessoRapido_Validation
    {
       #region CONSTRUCTORS

        public FW_UtenteFunzioneAccessoRapido_Validation() { }
        #endregion
    }
}
