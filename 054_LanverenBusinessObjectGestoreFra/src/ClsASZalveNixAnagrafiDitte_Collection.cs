/*
 * A serializable list of ClsASZalveNixAnagrafiDitte objects with one extra integer,
 * TotaleRighePerPaginazione, that callers can set and read; the class itself never computes it, so
 * a new collection reports 0 until a caller assigns a count.
 */
using System;
using System.Collections.Generic;
using System.Data.Common;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Descrizione di riepilogo per ClsASZalveNixAnagrafiDitte_Collection.
    /// </summary>
    [Serializable()]
    public class ClsASZalveNixAnagrafiDitte_Collection : List<ClsASZalveNixAnagrafiDitte>
    {
        private int _totaleRighePerPaginazione;

        public ClsASZalveNixAnagrafiDitte_Collection()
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
