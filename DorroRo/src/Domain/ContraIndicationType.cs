/*
 * Contra-indication kinds, where JNULL is -1, RELATIVE is 0 and ABSOLUTE is 1.
 */
namespace DorroRo.Domain
{
	public enum ContraIndicationType
	{
		CONTRAINDICATIONTYPE_JNULL = -1,
		CONTRAINDICATIONTYPE_RELATIVE,
		CONTRAINDICATIONTYPE_ABSOLUTE,
	}
}
