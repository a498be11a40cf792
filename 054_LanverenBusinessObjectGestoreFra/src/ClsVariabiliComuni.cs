/*
 * Declares ClsVariabiliComuni, an empty class with only a parameterless constructor.
 */
using Lanveren.BusinessObject.Utilities;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsVariabiliComuni
    {
        public ClsVariabiliComuni()
        {
          
        }
    }
}
