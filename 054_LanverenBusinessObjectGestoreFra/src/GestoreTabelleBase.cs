/*
 * Declares an empty public class with only a parameterless constructor and no state.
 */
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class GestoreTabelleBase
    {
        public GestoreTabelleBase() { }
    }
}
