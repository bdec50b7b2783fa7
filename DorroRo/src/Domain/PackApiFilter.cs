/*
 * Pack filter with one real member, ALL at 0, beside JNULL at -1.
 */
namespace DorroRo.Domain
{
	public enum PackApiFilter
	{
		PACKAPIFILTER_JNULL = -1,
		PACKAPIFILTER_ALL,
	}
}
