/*
 * Holds filtro items as a serializable List together with one integer, TotaleRighePerPaginazione,
 * that callers set and read themselves.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
    [Serializable]
    public class filtro_Collection : List<filtro>
    {
        /// <summary>
        /// Starts at zero and is separate from Count; nothing here updates it when items are added
        /// or removed.
        /// </summary>
        private int _totaleRighePerPaginazione;
        #region Constructors

        public filtro_Collection() { }

        #endregion



        #region Public Properties

        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }

        #endregion
    }
}
