namespace DorroRo.Domain {
    /// <summary>
    /// Represents the status of a summarized interaction alert ie TAKE_INTO_ACCOUNT, PRECAUTION_USE,
    /// DISADVISES_ASSOCIATION, CONTRAINDICATIONS, NO_ALERT or UNKNOWN_ALERT.
    /// </summary>
    public enum SummarizedInteractionAlert
    {
        /// <summary>
        /// An unset field reads as TAKE_INTO_ACCOUNT (0).
        /// </summary>
        SUMMARIZEDINTERACTIONALERT_JNULL = -1,
        /// <summary>
        /// Values 0 to 3 go from the mildest to the strongest interaction level.
        /// </summary>
        SUMMARIZEDINTERACTIONALERT_TAKE_INTO_ACCOUNT = 0,
        SUMMARIZEDINTERACTIONALERT_PRECAUTION_USE = 1,
        SUMMARIZEDINTERACTIONALERT_DISADVISES_ASSOCIATION = 2,
        SUMMARIZEDINTERACTIONALERT_CONTRAINDICATIONS = 3,
        /// <summary>
        /// NO_ALERT (4) and UNKNOWN_ALERT (5) are outside that scale, so numeric comparisons must
        /// stop at 3.
        /// </summary>
        SUMMARIZEDINTERACTIONALERT_NO_ALERT = 4,
        SUMMARIZEDINTERACTIONALERT_UNKNOWN_ALERT = 5,
    }
    ;
}
