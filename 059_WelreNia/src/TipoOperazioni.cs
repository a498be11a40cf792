namespace WelreNia
{
    /// <summary>
    /// The operation written as LogChiamata in the provider access log (ClsFE_ProviderLogAccessi).
    /// </summary>
    public enum TipoOperazioni
    {
        INVIO_FATTURE,
        RICHIESTA_FE_PASSIVE,
        IMPORT_FE_PASSIVE,
        SCARICO_SFTP,
        ELABORAZIONE_ZIP
    }
}
