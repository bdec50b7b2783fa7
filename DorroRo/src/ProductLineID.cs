namespace DorroRo
{
	/// <summary>
	/// ID of product line subset. Several kind of them are available. VIDALDENTAIRE_ONLY and VIDALCOMPACTDISK_ONLY are the main products. VIDALEXPERT is VIDALDENTAIRE_ONLY product with
	/// extra presciption management features. VIDALEXPERT_NETWORK and not yet compatible with DorroRo.
	/// </summary>
	public enum ProductLineID
	{
		/// <summary>
		/// Values are explicit, and INVALID at -1 marks no product line.
		/// </summary>
		INVALID_DALVEREX_PRODUCTID = -1,
		VIDALCD_PRODUCTID = 0,
		VIDALDENTAIRE_PRODUCTID = 1,
		VIDALEXPERT_PRODUCTID = 2,
		VIDALDENTAIRE_NETWORK_PRODUCTID = 3,
		VIDALEXPERT_NETWORK_PRODUCTID = 4,
		VIDALCD_SDK_PRODUCTID = 5,
		VIDALDENTAIRE_SDK_PRODUCTID = 6,
		VIDALEXPERT_SDK_PRODUCTID = 7,
		VIDALDENTAIRE_NETWORK_SDK_PRODUCTID = 8,
		VIDALEXPERT_NETWORK_SDK_PRODUCTID = 9,
		/// <summary>
		/// ABU_DHABI values 10 and 11 follow the network SDK ids.
		/// </summary>
		ABU_DHABI_PRODUCTID = 10,
		ABU_DHABI_SDK_PRODUCTID = 11,
	}
}
