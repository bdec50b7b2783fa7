namespace DorroRo.Domain {
    /// <summary>
    /// This parameter represents the type of the substance.
    /// </summary>
    public enum SubstanceType
    {
        /// <summary>
        /// An unset field reads as ACTIVE_PRINCIPLE (0).
        /// </summary>
        SUBSTANCETYPE_JNULL = -1,
        SUBSTANCETYPE_ACTIVE_PRINCIPLE = 0,
        SUBSTANCETYPE_EXCIPIENT = 1,
        /// <summary>
        /// ACTIVE_EXCIPIENT is a separate type, not a combination of the two above.
        /// </summary>
        SUBSTANCETYPE_ACTIVE_EXCIPIENT = 2,
    }
    ;
}
