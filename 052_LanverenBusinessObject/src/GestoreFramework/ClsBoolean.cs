/*
 * Converts between bool and the one-letter strings "S" and "N".
 */
namespace Lanveren.BusinessObject.GestoreFramework
{
    public static class ClsBoolean
    {
        public static bool GetBool(string strBool)
        {
            // The comparison is case-sensitive, so anything but an exact "S", including null or
            // "s", yields false.
            if (strBool == "S")
                return true;
            else
                if (strBool == "N")
                return false;

            return false;
        }

        public static string GetString(bool booleano)
        {
            if (booleano == true)
                return "S";
            else
                return "N";

        }
    }
}
