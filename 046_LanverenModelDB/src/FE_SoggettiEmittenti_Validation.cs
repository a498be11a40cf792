/*
 * Declares an empty validation class with only a default constructor.
 */
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    public class FE_SoggettiEmittenti_Validation
    {
        public FE_SoggettiEmittenti_Validation()
        {
        }
    }
}
