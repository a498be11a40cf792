/*
 * A list of entities with a pagination total, which GetByDataReader sets, and a helper that puts
 * an element first.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
    [Serializable]
    public partial class FW_MessaggiLing_Collection : List<FW_MessaggiLing>
    {
        public FW_MessaggiLing_Collection()
        {
        }

        #region variabili per paginazione
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion

        #region metodi per aggiungere oltre al costruttore
        /// <summary>
        /// Returns a new collection with the element first, followed by this collection's items.
        /// The original is left unchanged, and the new collection's TotaleRighePerPaginazione stays
        /// 0.
        /// </summary>
        public FW_MessaggiLing_Collection AggiungiElementoZero(FW_MessaggiLing elemento)
        {
            FW_MessaggiLing_Collection lista = new FW_MessaggiLing_Collection() { elemento };
            lista.AddRange(this);
            return lista;
        }
        #endregion
    }
}
