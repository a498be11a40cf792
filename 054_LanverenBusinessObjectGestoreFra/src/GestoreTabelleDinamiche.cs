/*
 * Declares a public class holding no state, with just a parameterless constructor defined.
 */
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class GestoreTabelleDinamiche
    {
        public GestoreTabelleDinamiche() { }
    }
}
