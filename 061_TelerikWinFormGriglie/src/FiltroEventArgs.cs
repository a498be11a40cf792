using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Classe per la gestione dell'event args del filtro creato dall'utente
    /// </summary>
    public class FiltroEventArgs : EventArgs
    {
        /// <summary>
        /// Proprietà contenente il codice del documento corrente per la select
        /// effettuata con il filtro
        /// </summary>
        public int? codiceDocCorrente
        {
            // Nullable, so null is a legal value for the current document code.
            get;
            set;
        }
        public Boolean bAddFileRevisioni
        {
            get;
            set;
        }
        /// <summary>
        /// Proprietà contenente il filtro creato dall'utente
        /// </summary>
        public List<ClsFiltroGenerico> filtro
        {
            get;
            set;
        }
        /// <summary>
        /// The list is stored by reference, not copied; null is accepted and kept as given.
        /// </summary>
        public FiltroEventArgs(int? _codiceDocCorrente, List<ClsFiltroGenerico> _filtro, Boolean _bAddFileRevisioni)
        {
            filtro = _filtro; codiceDocCorrente = _codiceDocCorrente;
            bAddFileRevisioni = _bAddFileRevisioni;
        }
    }
}
