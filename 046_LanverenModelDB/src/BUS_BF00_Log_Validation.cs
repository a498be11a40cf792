/*
 * Declares an empty BUS_BF00_Log_Validation class with no members.
 */
namespace Lanveren.Model.DB
{
    public class BUS_BF00_Log_Validation
    {

    }

}
