/*
 * Carries a category's integer code, its description and a record count.
 */
namespace Lanveren.Sdk.IntegrazioneSdk
{
    public class Categorie
    {
        public int CodiceCategoria { get; set; }
        public string DescCategoria { get; set; }
        public int numRecord { get; set; }
    }
}
