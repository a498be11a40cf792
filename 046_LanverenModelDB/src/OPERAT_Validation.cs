/*
 * Declares an empty OPERAT_Validation class whose only constructor does nothing.
 */
using System.Data.SqlClient;

using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
    public  class OPERAT_Validation
    {
        public OPERAT_Validation()
        {
        }
    }
}
