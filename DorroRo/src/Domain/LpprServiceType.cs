/*
 * Service kinds numbered by position, from BUYING at 0 to SERVICE at 5, so inserting a member
 * renumbers all the later ones.
 */
namespace DorroRo.Domain
{
	public enum LpprServiceType
	{
		LPPRSERVICETYPE_JNULL = -1,
		LPPRSERVICETYPE_BUYING,
		LPPRSERVICETYPE_RENTING,
		LPPRSERVICETYPE_MAINTENANCE,
		LPPRSERVICETYPE_REPAIR,
		LPPRSERVICETYPE_DELIVERY,
		LPPRSERVICETYPE_SERVICE,
	}
}
