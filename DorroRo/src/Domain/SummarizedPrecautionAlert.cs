namespace DorroRo.Domain {
    /// <summary>
    /// Represents the status of a summarized precaution alert ie HAS_ALERT, NO_ALERT or
    /// UNKNOWN_ALERT.
    /// </summary>
    public enum SummarizedPrecautionAlert
    {
        /// <summary>
        /// An unset field reads as HAS_ALERT (0), not as NO_ALERT.
        /// </summary>
        SUMMARIZEDPRECAUTIONALERT_JNULL = -1,
        SUMMARIZEDPRECAUTIONALERT_HAS_ALERT = 0,
        SUMMARIZEDPRECAUTIONALERT_NO_ALERT = 1,
        /// <summary>
        /// UNKNOWN_ALERT means no answer was given.
        /// </summary>
        SUMMARIZEDPRECAUTIONALERT_UNKNOWN_ALERT = 2,
    }
    ;
}
