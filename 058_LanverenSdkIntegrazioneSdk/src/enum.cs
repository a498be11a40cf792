using System;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    #region Enum

    /// <summary>
    /// Permessi di accesso ai documenti
    /// </summary>
    public enum enumPermessi
    {
        /// <summary>
        /// Nessun permesso di accesso al documento
        /// </summary>
        NESSUN_PERMESSO=0,
        /// <summary>
        /// Read-only access, numbered between no access and read with a local copy; the values are
        /// explicit, so reordering members never changes what a stored or transmitted number means.
        /// </summary>
        LETTURA = 1,
        /// <summary>
        /// Permesso che consente la consultazione e la visualizzazione del documento quindi induce la copia in locale.
        /// </summary>
        LETTURA_COPIA_FILE = 2,
        /// <summary>
        /// Read-write access to the document.
        /// </summary>
        SCRITTURA_LETTURA = 3,
        /// <summary>
        /// Document read access, kept separate from LETTURA and LETTURA_COPIA_FILE.
        /// </summary>
        LETTURA_DOC = 4,
    }

    /// <summary>
    /// determina cosa fare in caso un archiviazione di un file quando il documento finale contiene già quel file
    /// </summary>
    public enum sdkOpzioniArchSeFilePresente
    {
        /// <summary>
        /// Non archiviare
        /// </summary>
        NON_ARCHIVIARE = 0,
        /// <summary>
        /// Sostituisci quel file
        /// </summary>
        SOSTITUISCI_SE_PRESENTE = 1,
        /// <summary>
        /// Aggiungi file. Se c'è quello stesso file nella lista in archiviazione allora non lo aggiunge. Se non ce nella lista di archviazione allora lo archivia in più copie
        /// </summary>
        AGGIUNGI_FILE = 2,
    }

    #endregion
}
