namespace DorroRo.Domain {
    /// <summary>
    /// Represents the status of a summarised redundant-interaction alert ie HAS_ALERT,
    /// NO_ALERT or UNKNOWN_ALERT.
    /// </summary>
    public enum SummarizedRedundantInteractionAlert
    {
        /// <summary>
        /// An unset field reads as HAS_ALERT (0), not as NO_ALERT.
        /// </summary>
        SUMMARIZEDREDUNDANTINTERACTIONALERT_JNULL = -1,
        SUMMARIZEDREDUNDANTINTERACTIONALERT_HAS_ALERT = 0,
        SUMMARIZEDREDUNDANTINTERACTIONALERT_NO_ALERT = 1,
        /// <summary>
        /// UNKNOWN_ALERT means the check gave no answer.
        /// </summary>
        SUMMARIZEDREDUNDANTINTERACTIONALERT_UNKNOWN_ALERT = 2,
    }
    ;
}
