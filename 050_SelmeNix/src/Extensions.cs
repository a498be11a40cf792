/*
 * Gives any object a string form, with null becoming an empty string.
 */
namespace SelmeNix
{
    public static class Extensions
    {
        public static string EmptyIfNull(this object value)
        {
            if (value == null)
                return "";
            return value.ToString();
        }
    }
}
