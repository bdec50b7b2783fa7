namespace DorroRo.Domain
{
	/// <summary>
	/// Code of handled objects
	/// DRUGTYPE_COMMON_NAME_GROUP : common name group (specialty)
	/// DRUGTYPE_PRODUCT : product
	/// DRUGTYPE_PACK : pack
	/// DRUGTYPE_UCD : fractionning of pack
	/// UNKNOWN
	/// ACCESSORY_RANGE : accessory range
	/// DRUGTYPE_BRANDED_PRESCRIBABLE : branded prescribable
	/// </summary>
	public enum DrugType
	{
		/// <summary>
		/// UNKNOWN is a real code with value 4, which is distinct from JNULL at -1.
		/// </summary>
		DRUGTYPE_JNULL = -1,
		DRUGTYPE_COMMON_NAME_GROUP,
		DRUGTYPE_PRODUCT,
		DRUGTYPE_PACK,
		DRUGTYPE_UCD,
		DRUGTYPE_UNKNOWN,
		DRUGTYPE_ACCESSORY_RANGE,
		DRUGTYPE_BRANDED_PRESCRIBABLE,
	}
}
