using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Collection per l'oggetto ClsFE_TipoDocumento.
    /// </summary>
    /// <remarks>
    /// Depends on: <seealso cref="Lanveren.BusinessObject.GestoreFramework.ClsFE_TipoDocumento"/>.
    /// </remarks>
    [Serializable()]
    public class ClsFE_TipoDocumento_Collection : List<ClsFE_TipoDocumento>
    {

        #region "Campi"

        private int _totaleRighePerPaginazione;

        #endregion

        #region "Proprietà"

        /// <summary>
        /// Proprietà per Collection ClsFE_TipoDocumento.TotaleRighePerPaginazione.
        /// </summary>
        /// <remarks>
        /// Depends on: <seealso cref="Lanveren.BusinessObject.GestoreFramework.ClsFE_TipoDocumento_Collection.TotaleRighePerPaginazione"/>.
        /// </remarks>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

        #endregion

        #region "Metodi"

        public ClsFE_TipoDocumento_Collection()
        {

        }

        #endregion
    }
}
