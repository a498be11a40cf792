/*
 * Declares an empty anacesp_Validation class with no members.
 */
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;
using AccessoDB.Personalizzazioni;


namespace Lanveren.Model.DB
{
    public class anacesp_Validation
    {
    }
}
