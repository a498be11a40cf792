/*
 * Declares a serializable list of ClsASLottiTestata items that also carries
 * TotaleRighePerPaginazione, a plain integer that callers set and that is never computed from the
 * list's own Count.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    #region ClsASLottiTestata_Collection

    [Serializable]
    public class ClsASLottiTestata_Collection : System.Collections.Generic.List<ClsASLottiTestata>
    {
        private int _totaleRighePerPaginazione;

        #region Property
        public int TotaleRighePerPaginazione
        {
            get { return this._totaleRighePerPaginazione; }
            set { this._totaleRighePerPaginazione = value; }
        }
        #endregion
    }
    #endregion
}
