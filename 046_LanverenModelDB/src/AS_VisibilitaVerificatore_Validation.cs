/*
 * Declares an empty class with only a parameterless constructor.
 */
using System.Data.SqlClient; 

namespace Lanveren.Model.DB {
public class AS_VisibilitaVerificatore_Validation {

public AS_VisibilitaVerificatore_Validation(){
}
}
}
