namespace DorroRo.Domain {
    /// <summary>
    /// Represents a temporal unit type for the durations of posology information.
    /// </summary>
    public enum UnitType
    {
        /// <summary>
        /// JNULL means no unit supplied, while UNDEFINED (0) is a value the service reports.
        /// </summary>
        UNITTYPE_JNULL = -1,
        UNITTYPE_UNDEFINED = 0,
        /// <summary>
        /// Units run from largest to smallest, YEARS (1) down to MINUTES (6).
        /// </summary>
        UNITTYPE_YEARS = 1,
        UNITTYPE_MONTHS = 2,
        UNITTYPE_WEEKS = 3,
        UNITTYPE_DAYS = 4,
        UNITTYPE_HOURS = 5,
        UNITTYPE_MINUTES = 6,
    }
    ;
}
