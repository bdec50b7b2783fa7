namespace DorroRo.Domain {
    /// <summary>
    /// This filter allows to filter by roles the substances in the formulas of the packages.
    /// </summary>
    public enum SubstanceRole
    {
        /// <summary>
        /// The default (0) matches both roles, so an unset filter does not narrow the search.
        /// </summary>
        SUBSTANCEROLE_JNULL = -1,
        SUBSTANCEROLE_ACTIVE_PRINCIPLE_OR_EXCIPIENT = 0,
        SUBSTANCEROLE_EXCIPIENT = 1,
        SUBSTANCEROLE_ACTIVE_PRINCIPLE = 2,
    }
    ;
}
