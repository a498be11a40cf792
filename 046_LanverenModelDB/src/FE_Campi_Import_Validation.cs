/*
 * Declares an empty validation class holding only a parameterless constructor, with no rules or
 * state.
 */
namespace Lanveren.Model.DB
{
    using System.Data.SqlClient;

    #region FE_Campi_Import_Validation


    public class FE_Campi_Import_Validation
    {
        #region Constructors
        public FE_Campi_Import_Validation()
        { }
        #endregion
    }
    #endregion
}
