using System.Data.SqlClient;
using Lanveren.BusinessFile.Utility;
using AccessoDB.Personalizzazioni;


namespace Lanveren.Model.DB
{
    public class anacesp_Validation
    {
    }
}
