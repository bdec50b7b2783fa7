/*
 * Generic status codes, in which GENERICTYPE_NULL (2) is a real member, separate from JNULL (-1).
 */
namespace DorroRo.Domain
{
	public enum GenericType
	{
		GENERICTYPE_JNULL = -1,
		GENERICTYPE_GENERIC,
		GENERICTYPE_REFERENT,
		GENERICTYPE_NULL,
	}
}
