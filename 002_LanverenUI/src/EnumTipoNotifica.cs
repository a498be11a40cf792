namespace Lanveren.UI
{
    /// <summary>
    /// What a click on the tray balloon of FormParametri does: nothing, the local update,
    /// the online setup download or the online components download.
    /// </summary>
    public enum EnumTipoNotifica
    {
        NONE = 0,
        LOCAL = 1,
        ONLINE = 2,
        ONLINE_COMP = 3
    }
}
