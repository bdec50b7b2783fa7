namespace DorroRo.Domain {
    /// <summary>
    /// Represents the alert level. Several levels are defined from the less severe
    /// (SEVERITYLEVEL_INFO) to the most severe (SEVERITYLEVEL_LEVEL_4).
    /// </summary>
    public enum SeverityLevel
    {
        /// <summary>
        /// Values 0 to 4 rise with severity, so compare only within that range.
        /// </summary>
        SEVERITYLEVEL_JNULL = -1,
        SEVERITYLEVEL_INFO = 0,
        SEVERITYLEVEL_LEVEL_1 = 1,
        SEVERITYLEVEL_LEVEL_2 = 2,
        SEVERITYLEVEL_LEVEL_3 = 3,
        SEVERITYLEVEL_LEVEL_4 = 4,
        /// <summary>
        /// UNKNOWN (5) is above LEVEL_4 numerically but is not more severe.
        /// </summary>
        SEVERITYLEVEL_UNKNOWN = 5,
    }
    ;
}
