using System.Data.SqlClient;

using Lanveren.BusinessFile.Core;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Classe che valida le istruzioni di inserimento e aggiornamento
    /// </summary>
    public class HH_Parametri_Weltario_Validation
    {

    }
}
