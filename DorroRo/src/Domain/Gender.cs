/*
 * Gender codes, where JNULL is -1, MALE is 0 and FEMALE is 1.
 */
namespace DorroRo.Domain
{
	public enum Gender
	{
		GENDER_JNULL = -1,
		GENDER_MALE,
		GENDER_FEMALE,
	}
}
