/*
 * Declares tabcauc_Validation with no members, so it holds no state or behaviour.
 */
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.Model.DB
{
    public class tabcauc_Validation
    {
    }
}
