/*
 * Declares an empty validation class with no members or behaviour.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
	public class MultiFile_CategoriaTabBase_Validation
	{
	}
}
