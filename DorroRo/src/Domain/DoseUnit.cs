namespace DorroRo.Domain
{
	/// <summary>
	/// Code specified for quantity units.
	/// DOSEUNIT_MG : milligram
	/// DOSEUNIT_G : gram
	/// DOSEUNIT_ML : milliliter
	/// DOSEUNIT_MCG : microgram
	/// DOSEUNIT_U : Unit
	/// DOSEUNIT_KU : 1000 U
	/// DOSEUNIT_MU : 1,000,000 U
	/// DOSEUNIT_MMOL : Millimole (1.0E-3 mole)
	/// </summary>
	public enum DoseUnit
	{
		/// <summary>
		/// KU and MU are multiples of U, at 10^3 and 10^6. Conversion is left to the caller.
		/// </summary>
		DOSEUNIT_JNULL = -1,
		DOSEUNIT_MG,
		DOSEUNIT_G,
		DOSEUNIT_ML,
		DOSEUNIT_MCG,
		DOSEUNIT_U,
		DOSEUNIT_KU,
		DOSEUNIT_MU,
		DOSEUNIT_MMOL,
	}
}
