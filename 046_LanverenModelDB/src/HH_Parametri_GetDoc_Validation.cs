using System.Data.SqlClient;

using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Classe che valida le istruzioni di inserimento e aggiornamento
    /// </summary>
    public class HH_Parametri_GetDoc_Validation
    {

    }
}
