using System.Data.SqlClient;
using Lanveren.Model.DB;
using Lanveren.BusinessFile.UtilityCrypt;
using Lanveren.BusinessFile.Utility;

namespace AccessoDB.Entity
{
    class Convert<T1, T2>
    {
    }
}
