/*
 * Plain data holder with an integer Codice and a Descrizione, and no loading or validation of its
 * own.
 */
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class GruppoTabellaBase : Cls_Base
    {

        #region Costruttori

        public GruppoTabellaBase()
        {
        }

        /// <summary>
        /// Only forwards sender to the Cls_Base constructor.
        /// </summary>
        public GruppoTabellaBase(object sender) : base(sender)
        {
        }

        #endregion

        #region Variabili

        private const string NomeClasse = "GruppoTabellaBase";

        private int codice;
        private string descrizione;

        #endregion

        #region Proprietà

        public int Codice
        {
            get { return codice; }
            set { codice = value; }
        }

        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }

        #endregion
    }
}
