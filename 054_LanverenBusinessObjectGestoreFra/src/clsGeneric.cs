/*
 * Reads the key columns of a named table through EntityDinamica, optionally from an alternative
 * database id, and returns their COLUMN_NAME values as strings, always reporting true.
 */
using System.Collections.Generic;
using System.Data;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class clsGeneric : Cls_Base
    {
        public bool getListFileds(string tableName, string idDBalternativo, out List<string> retval)
        {
            DataTable dt = EntityDinamica.getKeyColumns(tableName, idDBalternativo);
            retval = new List<string>();
            foreach (DataRow item in dt.Rows)
                retval.Add(item["COLUMN_NAME"].ToString());
            return true;
        }
    }
}
