using System.Data.SqlClient;
using Lanveren.BusinessFile.Utility;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Holds no members; only the constructor is declared.
    /// </summary>
    public class AS_IndiciConser_Validation
    {
        public AS_IndiciConser_Validation()
        {

        }
    }
}
