namespace DorroRo.Domain
{
	/// <summary>
	/// Code the time unit.
	/// </summary>
	public enum DurationType
	{
		/// <summary>
		/// Units in ascending size, from MINUTE as 0 to YEAR as 5.
		/// </summary>
		DURATIONTYPE_JNULL = -1,
		DURATIONTYPE_MINUTE,
		DURATIONTYPE_HOUR,
		DURATIONTYPE_DAY,
		DURATIONTYPE_WEEK,
		DURATIONTYPE_MONTH,
		DURATIONTYPE_YEAR,
	}
}
