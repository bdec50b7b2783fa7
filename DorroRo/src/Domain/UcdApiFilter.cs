namespace DorroRo.Domain {
    /// <summary>
    /// Represents the filter on the premises data type of a unit of use (UCD): ALL,
    /// HORSGHS or RETROCESSION.
    /// </summary>
    public enum UcdApiFilter
    {
        /// <summary>
        /// The default (0) is ALL, so an unset filter does not narrow the result.
        /// </summary>
        UCDAPIFILTER_JNULL = -1,
        UCDAPIFILTER_ALL = 0,
        UCDAPIFILTER_HORSGHS = 1,
        UCDAPIFILTER_RETROCESSION = 2,
    }
    ;
}
