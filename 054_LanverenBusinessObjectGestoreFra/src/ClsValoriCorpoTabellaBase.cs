using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Rappresenta la struttura con il valore e CorpoTablleBase
    /// </summary>
    public class ClsValoriCorpoTabellaBase
    { 
        /// <summary>
        /// Rappresenta letichetta contenente la descrizione estesa di un determinato record
        /// </summary>
        private CorpoTabellaBase corpoTabellaBase;
        /// <summary>
        /// Rappresenta il valore di un singolo campo di testo, combobox oppure un array di chckboxlist che indica se è stato selezionato oppure no.
        /// </summary>
        private string valore;

        /// <summary>
        /// Pairs one CorpoTabellaBase with the field value entered for it, keeping the value as
        /// text. For a checkbox list, Valore holds the selection state of the options rather than a
        /// single value.
        /// </summary>
        public CorpoTabellaBase CorpoTabellaBase { get => corpoTabellaBase; set => corpoTabellaBase = value; }
        public string Valore { get => valore; set => valore = value; }
    }
}
