/*
 * Declares an empty class that has only a parameterless constructor.
 */
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
    public class NSO_Mail_Validation
    { 
        public NSO_Mail_Validation()
        { 
        } 
    }
}
