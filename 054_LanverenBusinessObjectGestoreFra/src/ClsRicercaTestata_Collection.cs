/*
 * A List of ClsRicercaTestata marked Serializable, with one extra integer for a paging row total
 * that starts at 0. ClsRicercaTestata.GetAllCollection fills the list without setting the total.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Collezione specifica della classe di gestione delle ricerche
    /// </summary>
    [Serializable()]
    public class ClsRicercaTestata_Collection : List<ClsRicercaTestata>
    {
        #region Variabili
        /// <summary>
        /// Only read or written through TotaleRighePerPaginazione; the list's own Count is separate
        /// from it.
        /// </summary>
        private int _totaleRighePerPaginazione = 0;
        #endregion Variabili
        #region Costruttori e distruttori

        public ClsRicercaTestata_Collection() { }

        #endregion Costruttori e distruttori
        #region Properirties
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion Properirties
    }
}
