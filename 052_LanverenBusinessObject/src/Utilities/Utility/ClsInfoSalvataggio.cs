using System.Collections.Generic;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Una riga del collegamento di un documento a un oggetto del gestionale: la tabella del
    /// gestionale e i valori dei suoi campi chiave (nome campo -> valore).
    /// </summary>
    public class ClsInfoSalvataggio
    {
        public int ID { get; set; }

        /// <summary>
        /// true per la riga principale (la testata dell'oggetto).
        /// </summary>
        public bool bPrincipale { get; set; }

        public string TabellaGestionale { get; set; }

        public Dictionary<string, string> ListCampiValore { get; set; }

        /// <summary>
        /// Se true la riga viene cercata sul gestionale anche quando i valori sono già noti.
        /// </summary>
        public bool ForzaRicerca { get; set; }
    }
}
