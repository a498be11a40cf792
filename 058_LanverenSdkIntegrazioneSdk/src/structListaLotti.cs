/*
 * Pairs an integer lot code with its description text in a plain class.
 */
namespace Lanveren.Sdk.IntegrazioneSdk
{
    public class structListaLotti
    {
        public int codLotto { get; set; }
        public string descrLotto { get; set; }
    }
}
