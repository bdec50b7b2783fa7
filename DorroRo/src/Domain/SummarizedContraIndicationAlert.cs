namespace DorroRo.Domain {
    /// <summary>
    /// Represents the status of a summarized contra-indication alert ie RELATIVE_ALERT,
    /// ABSOLUTE_ALERT, UNKNOWN_ALERT or NO_ALERT.
    /// </summary>
    public enum SummarizedContraIndicationAlert
    {
        /// <summary>
        /// An unset field reads as RELATIVE_ALERT (0).
        /// </summary>
        SUMMARIZEDCONTRAINDICATIONALERT_JNULL = -1,
        /// <summary>
        /// Values do not rank by severity: ABSOLUTE (1) sits between RELATIVE (0) and UNKNOWN (2).
        /// </summary>
        SUMMARIZEDCONTRAINDICATIONALERT_RELATIVE_ALERT = 0,
        SUMMARIZEDCONTRAINDICATIONALERT_ABSOLUTE_ALERT = 1,
        SUMMARIZEDCONTRAINDICATIONALERT_UNKNOWN_ALERT = 2,
        /// <summary>
        /// NO_ALERT is last here, unlike the other summarized alerts.
        /// </summary>
        SUMMARIZEDCONTRAINDICATIONALERT_NO_ALERT = 3,
    }
    ;
}
