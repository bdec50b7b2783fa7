namespace DorroRo.Domain
{
	/// <summary>
	/// Enumeration of french products AMM type.
	/// </summary>
	public enum AmmType
	{
		/// <summary>
		/// Values are explicit here, so reordering the members does not change them.
		/// </summary>
		AMMTYPE_JNULL = -1,
		AMMTYPE_AMM_EURO = 0,
		AMMTYPE_AMM_FRA = 1,
		AMMTYPE_ATU_COHORTE = 2,
		AMMTYPE_ATU_NOM = 3,
		AMMTYPE_IMPORT = 4,
		AMMTYPE_OTHER = 5,
		AMMTYPE_EXPORT = 6,
	}
}
