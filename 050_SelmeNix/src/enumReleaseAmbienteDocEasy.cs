namespace SelmeNix
{
    enum enumReleaseAmbienteDocEasy
    {
        /// <summary>
        /// Starts at 1, so the default value 0 matches no member.
        /// </summary>
        REL_3 = 1,
        /// <summary>
        /// Implicitly 2, one more than REL_3.
        /// </summary>
        REL_5
    }
}
