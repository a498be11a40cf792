/*
 * Validation class for Fascicoli_DirittiGruppi_Temp, with no rules and only an empty constructor.
 */
using System.ComponentModel.DataAnnotations;

using Lanveren.BusinessObject.Utilities;

namespace Lanveren.Model.DB
{
    public class Fascicoli_DirittiGruppi_Temp_Validation
    {
        public Fascicoli_DirittiGruppi_Temp_Validation()
        {
        }
    }
}
