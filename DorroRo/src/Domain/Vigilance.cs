namespace DorroRo.Domain {
    /// <summary>
    /// Pharmacovigilance class. It can be VIGILANCE_0, VIGILANCE_1, VIGILANCE_2,
    /// VIGILANCE_3, VIGILANCE_5 or UNSPECIFIED. Class 0 represents medicine that are not
    /// subject to this notice.
    /// </summary>
    public enum Vigilance
    {
        /// <summary>
        /// JNULL means no class supplied.
        /// </summary>
        VIGILANCE_JNULL = -1,
        VIGILANCE_VIGILANCE_0 = 0,
        VIGILANCE_VIGILANCE_1 = 1,
        VIGILANCE_VIGILANCE_2 = 2,
        VIGILANCE_VIGILANCE_3 = 3,
        /// <summary>
        /// VIGILANCE_5 has the value 4, since there is no class 4; use the member, not the number
        /// in its name.
        /// </summary>
        VIGILANCE_VIGILANCE_5 = 4,
        /// <summary>
        /// UNSPECIFIED (5) is not class 5.
        /// </summary>
        VIGILANCE_UNSPECIFIED = 5,
    }
    ;
}
