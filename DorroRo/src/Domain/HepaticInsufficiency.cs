/*
 * Hepatic insufficiency levels, from NONE at 0 up to SEVERE at 2, with JNULL at -1.
 */
namespace DorroRo.Domain
{
	public enum HepaticInsufficiency
	{
		HEPATICINSUFFICIENCY_JNULL = -1,
		HEPATICINSUFFICIENCY_NONE,
		HEPATICINSUFFICIENCY_MODERATE,
		HEPATICINSUFFICIENCY_SEVERE,
	}
}
