/*
 * Declares a class with only an empty public constructor and no other members.
 */
namespace Lanveren.Model.DB
{
    public class FE_Consolle_Notifiche_Validation
    {
        public FE_Consolle_Notifiche_Validation()
        {
        }
    }
}
