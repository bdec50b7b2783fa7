namespace DorroRo.Domain {
    /// <summary>
    /// Represents DALVEREX public, a list of HealthcareProfessional codes or All Audience. The
    /// DALVEREX public must be exactly one of the following words : ALL_AUDIENCE, DOCTOR, PHARMACIST, HOSPITAL, OTHER
    /// </summary>
    public enum Profile
    {
        /// <summary>
        /// JNULL (-1) stands for no profile; 0 is DOCTOR, so a default-initialised Profile reads as
        /// DOCTOR.
        /// </summary>
        PROFILE_JNULL = -1,
        PROFILE_DOCTOR = 0,
        PROFILE_PHARMACIST = 1,
        /// <summary>
        /// ALL_AUDIENCE sits at 2, between professional codes.
        /// </summary>
        PROFILE_ALL_AUDIENCE = 2,
        PROFILE_HOSPITAL = 3,
        PROFILE_OTHER = 4,
    }
    ;
}
