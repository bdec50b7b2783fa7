namespace DorroRo.Domain
{
	/// <summary>
	/// Code defined for ASMR degree.
	/// </summary>
	public enum AsmrDegree
	{
		/// <summary>
		/// ASMR_I is 0, so the degree number is the ordinal plus 1. For example, ASMR_III is 2.
		/// </summary>
		ASMRDEGREE_JNULL = -1,
		ASMRDEGREE_ASMR_I,
		ASMRDEGREE_ASMR_II,
		ASMRDEGREE_ASMR_III,
		ASMRDEGREE_ASMR_IV,
		ASMRDEGREE_ASMR_V,
		ASMRDEGREE_UNSPECIFIED,
	}
}
