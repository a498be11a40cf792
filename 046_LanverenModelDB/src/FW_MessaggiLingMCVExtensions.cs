/*
 * Copies an entity by passing it through TnetByteArray's string serialization and back, using the
 * object's runtime type both ways.
 */
namespace Lanveren.Model.DB
{
    public static class FW_MessaggiLingMCVExtensions
    {
        public static FW_MessaggiLing TnetCopy(this FW_MessaggiLing obj)
        {
            var bin = TnetByteArray.ObjectToString(obj.GetType(), obj);
            return (FW_MessaggiLing)TnetByteArray.StringToObject(obj.GetType(), bin);
        }
    }
}
