namespace DorroRo.Domain {
    /// <summary>
    /// Represents the safety alert status. This status can be 'NO' ie there is no alert ;
    /// 'YES' ie there is an alert ; and 'UNAVAILABLE' ie the system is not ready to provide
    /// a response.
    /// </summary>
    public enum SafetyAlertStatus
    {
        /// <summary>
        /// JNULL means no status at all; UNAVAILABLE (2) means the system could not answer yet.
        /// </summary>
        SAFETYALERTSTATUS_JNULL = -1,
        /// <summary>
        /// An unset field reads as NO (0).
        /// </summary>
        SAFETYALERTSTATUS_NO = 0,
        SAFETYALERTSTATUS_YES = 1,
        SAFETYALERTSTATUS_UNAVAILABLE = 2,
    }
    ;
}
