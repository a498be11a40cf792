namespace Lanveren.BusinessObject.Utilities
{
    /// <summary>
    /// Interfaccia che espone la Funzione che permette il ripristino del valore rimosso dalla collection "PLC" associata.
    /// Collection che si basa sulla lista che salva la Posizione nel tempo del Context del Report esportati in PDF/Excel/Csv/ecc.
    /// Interfaccia implementata da alcune GUI + Viste.
    /// In questo modo si evitano problematiche di contenere il valore limite di 10 nella Lista POSIZIONI Report, problematica
    /// emersa quando si utilizzano Stored Interne chiamate da Funzioni specifiche.
    /// </summary>
    public interface IObjectRestoreValue
    {
        /// <summary>
        /// Funzione che esegue ripristino del valore tolto temporaneamente affinchè non venga rieseguita la stessa Stored
        ///  più di una volta di seguito
        /// </summary>
        /// <param name="nomeContenitore"></param>
        void RipristinaUltimoValore(string nomeContenitore);
    }
}
