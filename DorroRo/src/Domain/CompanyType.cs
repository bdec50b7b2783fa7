/*
 * Codes for company roles, where JNULL is -1 and OWNER through SUBSCRIBER count from 0 to 3.
 */
namespace DorroRo.Domain
{
	public enum CompanyType
	{
		COMPANYTYPE_JNULL = -1,
		COMPANYTYPE_OWNER,
		COMPANYTYPE_HOLDER,
		COMPANYTYPE_DISTRIBUTOR,
		COMPANYTYPE_SUBSCRIBER,
	}
}
