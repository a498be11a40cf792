/*
 * Declares an empty class with only a parameterless constructor.
 */
using System.Data.SqlClient; 

namespace Lanveren.Model.DB {
public class AS_TipologiaDocumento_Validation {

public AS_TipologiaDocumento_Validation(){
}
}
}
