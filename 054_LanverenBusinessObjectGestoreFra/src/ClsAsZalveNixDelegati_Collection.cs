/*
 * A serializable list of ClsAsZalveNixDelegati, the type returned by that class's query methods,
 * plus a settable TotaleRighePerPaginazione integer; those query methods never set it, so it stays
 * 0 unless a caller assigns it.
 */
using System;
using System.Collections.Generic;
using System.Data.Common;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Descrizione di riepilogo per ClsAsZalveNixDelegati_Collection.
    /// </summary>
    [Serializable()]
    public class ClsAsZalveNixDelegati_Collection : List<ClsAsZalveNixDelegati>
    {
        private int _totaleRighePerPaginazione;

        public ClsAsZalveNixDelegati_Collection()
        {
        }


        /// <summary>
        /// Totale righe prima dell'applicazione della paginazione.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
