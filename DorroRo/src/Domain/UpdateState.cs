namespace DorroRo.Domain {
    /// <summary>
    /// Represents the state of an application with respect to the download or install of
    /// an update.
    /// </summary>
    public enum UpdateState
    {
        /// <summary>
        /// A default-initialised value is NO_DOWNLOAD (0).
        /// </summary>
        UPDATESTATE_JNULL = -1,
        /// <summary>
        /// Values 0 to 3 follow the download steps.
        /// </summary>
        UPDATESTATE_NO_DOWNLOAD = 0,
        UPDATESTATE_DOWNLOADING = 1,
        UPDATESTATE_DOWNLOAD_ERROR = 2,
        UPDATESTATE_DOWNLOADED = 3,
        /// <summary>
        /// Values 4 to 6 are failure or refusal states.
        /// </summary>
        UPDATESTATE_INVALID_OR_NOT_FOUND_LOCAL_UPDATE = 4,
        UPDATESTATE_UPDATE_INSTALL_ERROR = 5,
        UPDATESTATE_UPDATE_NOT_ALLOWED = 6,
    }
    ;
}
