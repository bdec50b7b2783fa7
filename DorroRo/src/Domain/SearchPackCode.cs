namespace DorroRo.Domain {
    /// <summary>
    /// Defines the possible code formats.
    /// </summary>
    public enum SearchPackCode
    {
        /// <summary>
        /// An unset field reads as CIP7 (0), not as ALL.
        /// </summary>
        SEARCHPACKCODE_JNULL = -1,
        SEARCHPACKCODE_CIP7 = 0,
        SEARCHPACKCODE_CIP13 = 1,
        SEARCHPACKCODE_EAN = 2,
        SEARCHPACKCODE_NATIONAL_DRUG_CODE = 3,
        /// <summary>
        /// ALL (4) is a search option covering every format, not a code format of its own.
        /// </summary>
        SEARCHPACKCODE_ALL = 4,
    }
    ;
}
