using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Classe collezione del modello 'AS_ZalveNix_AnagrafiDitte_Collection'
    /// </summary>
    [Serializable]
    public class AS_ZalveNix_AnagrafiDitte_Collection : List<AS_ZalveNix_AnagrafiDitte>
    {

        /// <summary>
        /// Costruttore della collezione
        /// </summary>
        public AS_ZalveNix_AnagrafiDitte_Collection() { }

        /// <summary>
        /// This is kept apart from Count. A paged collection holds only the rows of one page, while
        /// this carries the figure the code filling the page sets for paging.
        /// </summary>
        private int _totaleRighePerPaginazione;
        /// <summary>
        /// Proprietà che recupera il numero di tutte le righe più il numero della pagina
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            // It stays 0 until someone sets it. Nothing here derives it from the items in the
            // list.
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
