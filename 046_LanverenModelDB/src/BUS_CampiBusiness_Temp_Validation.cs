/*
 * Declares an empty BUS_CampiBusiness_Temp_Validation class with no members.
 */
namespace Lanveren.Model.DB
{
    public class BUS_CampiBusiness_Temp_Validation
    {
    }
}
