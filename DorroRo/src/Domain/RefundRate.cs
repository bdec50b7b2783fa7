namespace DorroRo.Domain {
    /// <summary>
    /// Represents the refund rate for a given product.
    /// </summary>
    public enum RefundRate
    {
        /// <summary>
        /// JNULL means no rate given, unlike UNSPECIFIED (6), which is an actual value.
        /// </summary>
        REFUNDRATE_JNULL = -1,
        REFUNDRATE_LPPR = 0,
        REFUNDRATE_NR = 1,
        /// <summary>
        /// The number in the name is not the numeric value: REFUNDRATE__15 is 2.
        /// </summary>
        REFUNDRATE__15 = 2,
        REFUNDRATE__35 = 3,
        REFUNDRATE__65 = 4,
        REFUNDRATE__100 = 5,
        REFUNDRATE_UNSPECIFIED = 6,
        REFUNDRATE_NOT_HOMOGENEOUS = 7,
    }
    ;
}
