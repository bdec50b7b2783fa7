namespace DorroRo.Domain {
    /// <summary>
    /// Represents the status of a summarized posology alert ie HAS_ALERT, NO_ALERT or UNKNOWN_ALERT.
    /// </summary>
    public enum SummarizedPosologyAlert
    {
        /// <summary>
        /// An unset field reads as HAS_ALERT (0), not as NO_ALERT.
        /// </summary>
        SUMMARIZEDPOSOLOGYALERT_JNULL = -1,
        SUMMARIZEDPOSOLOGYALERT_HAS_ALERT = 0,
        SUMMARIZEDPOSOLOGYALERT_NO_ALERT = 1,
        /// <summary>
        /// UNKNOWN_ALERT means no answer was given.
        /// </summary>
        SUMMARIZEDPOSOLOGYALERT_UNKNOWN_ALERT = 2,
    }
    ;
}
