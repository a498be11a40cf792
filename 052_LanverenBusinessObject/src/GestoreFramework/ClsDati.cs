/*
 * Holds a field name together with its string value as two plain read-write properties, with no
 * validation.
 */
namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsDati
    {
        private string nomeCampo;

        public string NomeCampo
        {
            get { return nomeCampo; }
            set { nomeCampo = value; }
        }
        private string valoreCampo;

        public string ValoreCampo
        {
            get { return valoreCampo; }
            set { valoreCampo = value; }
        }
    }

}
