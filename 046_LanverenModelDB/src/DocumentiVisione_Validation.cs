/*
 * Declares an empty class whose only member is a no-op constructor.
 */
namespace Lanveren.Model.DB
{
    using System.Data.SqlClient;

    public class DocumentiVisione_Validation
    {
        public DocumentiVisione_Validation()
        {
        }
    }
}
