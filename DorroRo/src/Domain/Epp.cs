namespace DorroRo.Domain
{
	/// <summary>
	/// Code for special population.
	/// EPP_AGE : age indicator
	/// EPP_WEIGHT : weight indicator
	/// EPP_PREGNANT : pregnancy indicator
	/// EPP_BREAST_FEEDING : breast feeeding indicator
	/// EPP_CREATIN_CLEARANCE : Creatinin clearance indicator
	/// EPP_GENDER : Gender indicator
	/// </summary>
	public enum Epp
	{
		/// <summary>
		/// Each code names the patient field that the alert refers to.
		/// </summary>
		EPP_JNULL = -1,
		EPP_AGE,
		EPP_WEIGHT,
		EPP_PREGNANT,
		EPP_BREAST_FEEDING,
		EPP_CREATIN_CLEARANCE,
		EPP_GENDER,
	}
}
