namespace DorroRo.Domain
{
	/// <summary>
	/// Frequency codes calculated from the lower percentage in a given percentages interval.
	/// </summary>
	public enum Frequency
	{
		/// <summary>
		/// The order is not ranked by frequency. Compare codes by name, not by numeric value.
		/// </summary>
		FREQUENCY_JNULL = -1,
		FREQUENCY_EXECPTIONAL,
		FREQUENCY_FREQUENT,
		FREQUENCY_NOT_VERY_FREQUENT,
		FREQUENCY_RARE,
		FREQUENCY_VERY_RARE,
		FREQUENCY_OCCASIONAL,
		FREQUENCY_VERY_FREQUENT,
		FREQUENCY_ISOLATED_CASES,
		FREQUENCY_UNCERTAIN,
	}
}
