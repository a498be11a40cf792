/*
 * Validation class for Fascicoli_Corpo; it holds only an empty parameterless constructor.
 */
using System.ComponentModel.DataAnnotations;

using Lanveren.BusinessObject.Utilities;


namespace Lanveren.Model.DB
{
    public class Fascicoli_Corpo_Validation
    {
        public Fascicoli_Corpo_Validation()
        {
        }
    }
}
