/*
 * Holds an article code and its description as two settable strings.
 */
namespace Lanveren.Sdk.IntegrazioneSdk
{
    public class ArticoliGow
    {
        public string CodArticolo { get; set; }
        public string DescArticolo { get; set; }
    }
}
