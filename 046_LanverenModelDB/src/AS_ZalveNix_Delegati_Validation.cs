namespace Lanveren.Model.DB
{
    /// <summary>
    /// Metadata validator per il modello <see cref="AS_ZalveNix_Delegati"/>
    /// </summary>
    public class AS_ZalveNix_Delegati_Validation
    {
    }

}
