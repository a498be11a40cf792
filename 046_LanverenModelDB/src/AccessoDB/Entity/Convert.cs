/*
 * Declares an empty generic class with two type parameters and no members.
 */
using System.Data.SqlClient;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace AccessoDB.Entity
{
    class Convert<T1, T2>
    {
    }
}
