/*
 * Licence check outcomes, where JNULL is -1, LICENCE_OK is 0 and the last one, GRACE_OK, is 4.
 */
namespace DorroRo.Domain
{
	public enum LicencingStatus
	{
		LICENCINGSTATUS_JNULL = -1,
		LICENCINGSTATUS_LICENCE_OK,
		LICENCINGSTATUS_LICENCE_NOT_FOUND,
		LICENCINGSTATUS_LICENCE_EXPIRED,
		LICENCINGSTATUS_LICENCE_MALFORMED,
		LICENCINGSTATUS_GRACE_OK,
	}
}
