namespace DorroRo.Domain
{
	/// <summary>
	/// Text : When not null, this is a legal quotation of a product, which refers to a specific hypnotic and psychotropic drugs dispensation or prescription management.
	/// LISTTYPE_I : List 1
	/// LISTTYPE_II : List 2
	/// LISTTYPE_NARCOTIC : Narcotic list
	/// LISTTYPE_NULL : No list for the product
	/// LISTTYPE_NOT_HOMOGENEOUS : Packages are not homogeneous
	/// </summary>
	public enum ListType
	{
		/// <summary>
		/// LISTTYPE_NULL is 3 and means the product is on no list. JNULL means no value.
		/// </summary>
		LISTTYPE_JNULL = -1,
		LISTTYPE_I,
		LISTTYPE_II,
		LISTTYPE_NARCOTIC,
		LISTTYPE_NULL,
		LISTTYPE_NOT_HOMOGENEOUS,
	}
}
