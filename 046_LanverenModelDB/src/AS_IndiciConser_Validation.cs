/*
 * Defines a class with no fields or checks, only a constructor with an empty body.
 */
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
    public class AS_IndiciConser_Validation
    {
        public AS_IndiciConser_Validation()
        {

        }
    }
}
