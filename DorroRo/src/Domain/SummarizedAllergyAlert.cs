namespace DorroRo.Domain {
    /// <summary>
    /// Represents the status of a summarized allergy alert ie HAS_ALERT, NO_ALERT or UNKNOWN_ALERT.
    /// </summary>
    public enum SummarizedAllergyAlert
    {
        /// <summary>
        /// An unset field reads as HAS_ALERT (0), not as NO_ALERT.
        /// </summary>
        SUMMARIZEDALLERGYALERT_JNULL = -1,
        SUMMARIZEDALLERGYALERT_HAS_ALERT = 0,
        SUMMARIZEDALLERGYALERT_NO_ALERT = 1,
        /// <summary>
        /// UNKNOWN_ALERT means the check gave no answer.
        /// </summary>
        SUMMARIZEDALLERGYALERT_UNKNOWN_ALERT = 2,
    }
    ;
}
