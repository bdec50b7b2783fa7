namespace DorroRo.Domain {
    /// <summary>
    /// Represents VAT rates. Rates depend on the type of the product. It can be one of the
    /// following: VATRATE_NORMAL, VATRATE_REDUCED, VATRATE_SUPER_REDUCED, VATRATE_HIGH.
    /// </summary>
    public enum VatRate
    {
        /// <summary>
        /// An unset field reads as NORMAL (0).
        /// </summary>
        VATRATE_JNULL = -1,
        VATRATE_NORMAL = 0,
        VATRATE_REDUCED = 1,
        VATRATE_SUPER_REDUCED = 2,
        /// <summary>
        /// HIGH is last (3), so values are not ordered by rate.
        /// </summary>
        VATRATE_HIGH = 3,
    }
    ;
}
