namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Integrations of the installation that the screens check.
    /// </summary>
    public static class ClsSistema
    {
        /// <summary>
        /// True when the lots are also integrated with Naturay: a closed lot that went into a Naturay lot
        /// can then not be reopened. Off unless the program turns it on.
        /// </summary>
        public static bool Naturay { get; set; }
    }
}
