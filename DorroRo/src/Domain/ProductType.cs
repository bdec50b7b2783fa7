namespace DorroRo.Domain {
    /// <summary>
    /// Product type. It can be one the following:
    ///  DALVEREX
    ///  DIETETIC
    ///  VETERINARY
    ///  NON_PHARMACEUTICAL
    ///  ACCESSORY
    ///  MISCELLANEOUS
    ///  HOMEOPATHIC
    ///  BALNEOLOGY
    /// </summary>
    public enum ProductType
    {
        /// <summary>
        /// JNULL (-1) marks a missing value; it must stay distinct from 0, which is the default of
        /// an unset enum field.
        /// </summary>
        PRODUCTTYPE_JNULL = -1,
        PRODUCTTYPE_DALVEREX = 0,
        PRODUCTTYPE_DIETETIC = 1,
        PRODUCTTYPE_VETERINARY = 2,
        /// <summary>
        /// Numbers follow declaration order, so inserting a member shifts every later value.
        /// </summary>
        PRODUCTTYPE_NON_PHARMACEUTICAL = 3,
        PRODUCTTYPE_ACCESSORY = 4,
        PRODUCTTYPE_MISCELLANEOUS = 5,
        PRODUCTTYPE_HOMEOPATHIC = 6,
        PRODUCTTYPE_BALNEOLOGY = 7,
    }
    ;
}
