namespace DorroRo.Domain
{
	/// <summary>
	/// Filter for ProductService.Search().
	/// </summary>
	/// <seealso cref="DorroRo.Services.ProductService"/>
	public enum ProductApiFilter
	{
		/// <summary>
		/// ALL, as 0, is the only filter value.
		/// </summary>
		PRODUCTAPIFILTER_JNULL = -1,
		PRODUCTAPIFILTER_ALL,
	}
}
