/*
 * Declares an empty LogExport_Validation class with no members.
 */
using System.Data.SqlClient;
using Lanveren.Model.DB;

namespace Lanveren.Model.DB
{
    public class LogExport_Validation
    {
    }
}
