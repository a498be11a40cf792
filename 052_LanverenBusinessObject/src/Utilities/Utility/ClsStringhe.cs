namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Fixed strings the settings and states compare against.
    /// </summary>
    public static class ClsStringhe
    {
        /// <summary>
        /// Values of the yes/no settings: S (si), N (no), C.
        /// </summary>
        public static class Esito
        {
            public const string S = "S";
            public const string N = "N";
            public const string C = "C";
        }
    }
}
