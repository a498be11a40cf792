/*
 * Declares an empty class with only a parameterless constructor.
 */
using System.Data.SqlClient; 

namespace Lanveren.Model.DB {
public class BackUpStorico_Validation {

public BackUpStorico_Validation(){
}
}
}
