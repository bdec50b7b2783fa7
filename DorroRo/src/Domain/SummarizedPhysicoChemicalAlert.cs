namespace DorroRo.Domain {
    /// <summary>
    /// Represents the status of a summarized physico-chemical alert ie HAS_ALERT, NO_ALERT
    /// or UNKNOWN_ALERT.
    /// </summary>
    public enum SummarizedPhysicoChemicalAlert
    {
        /// <summary>
        /// An unset field reads as HAS_ALERT (0), not as NO_ALERT.
        /// </summary>
        SUMMARIZEDPHYSICOCHEMICALALERT_JNULL = -1,
        SUMMARIZEDPHYSICOCHEMICALALERT_HAS_ALERT = 0,
        SUMMARIZEDPHYSICOCHEMICALALERT_NO_ALERT = 1,
        /// <summary>
        /// UNKNOWN_ALERT means the check gave no answer.
        /// </summary>
        SUMMARIZEDPHYSICOCHEMICALALERT_UNKNOWN_ALERT = 2,
    }
    ;
}
