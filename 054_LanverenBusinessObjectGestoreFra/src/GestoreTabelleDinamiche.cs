using System.Data.SqlClient;
using BusinessObject.Utilities;
using Lanveren.Model.DB.DAO;
using BNHHNTSP.Behh;
using Lanveren.BusinessFile.GestoreFramework;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class GestoreTabelleDinamiche
    {
        public GestoreTabelleDinamiche() { }
    }
}
