namespace DorroRo.Domain {
    /// <summary>
    /// This filter allows to get all the chronology of Refund events only with future
    /// events.
    /// </summary>
    public enum ReimbursementScheduleFilter
    {
        /// <summary>
        /// The default (0) is NONE, so an unset filter returns the whole chronology.
        /// </summary>
        REIMBURSEMENTSCHEDULEFILTER_JNULL = -1,
        REIMBURSEMENTSCHEDULEFILTER_NONE = 0,
        REIMBURSEMENTSCHEDULEFILTER_ONLY_FUTURE_EVENTS = 1,
    }
    ;
}
