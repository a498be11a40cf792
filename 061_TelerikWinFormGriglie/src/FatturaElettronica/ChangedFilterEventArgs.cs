/*
 * Event arguments that hand a single list of ClsFiltroFatturaElettronica objects to event handlers
 * through NewValue.
 */
using System;
using System.Collections.Generic;

namespace TelerikWinFormGriglie.FatturaElettronica
{
    public class ChangedFilterEventArgs : EventArgs
    {
        public List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroFatturaElettronica> NewValue { get; set; }
        public ChangedFilterEventArgs(List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroFatturaElettronica> newValue)
        {
            // Keeps the caller's list reference without copying or a null check, so handlers share
            // and can change that same list.
            NewValue = newValue;
        }

    }
}
