namespace DorroRo.Domain
{
	/// <summary>
	/// Codes on fixed values that characterize breastfeeding.
	/// BREASTFEEDING_NONE : allow no breastfeeding
	/// BREASTFEEDING_LESS_THAN_ONE_MONTH : allow breastfeeding before the one month of the baby
	/// BREASTFEEDING_MORE_THAN_ONE_MONTH : allow breastfeeding before after one month of the baby
	/// BREASTFEEDING_ALL : all
	/// </summary>
	public enum Breastfeeding
	{
		/// <summary>
		/// Positional codes, ranging from NONE as 0 to ALL as 3.
		/// </summary>
		BREASTFEEDING_JNULL = -1,
		BREASTFEEDING_NONE,
		BREASTFEEDING_LESS_THAN_ONE_MONTH,
		BREASTFEEDING_MORE_THAN_ONE_MONTH,
		BREASTFEEDING_ALL,
	}
}
