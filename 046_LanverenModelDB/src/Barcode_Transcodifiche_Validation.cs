/*
 * An empty class with only a parameterless constructor; it holds no state.
 */
using Lanveren.Model.DB;

namespace Lanveren.Model.DB
{
    public class Barcode_Transcodifiche_Validation
    {

        public Barcode_Transcodifiche_Validation()
        {
        }
    }
}
