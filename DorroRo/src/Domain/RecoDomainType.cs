namespace DorroRo.Domain {
    /// <summary>
    /// Represents a domain type ie MAIN or APPENDIX.
    /// </summary>
    public enum RecoDomainType
    {
        /// <summary>
        /// A default-initialised value is MAIN (0), not the missing marker.
        /// </summary>
        RECODOMAINTYPE_JNULL = -1,
        RECODOMAINTYPE_MAIN = 0,
        RECODOMAINTYPE_APPENDIX = 1,
    }
    ;
}
