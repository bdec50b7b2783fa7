using System;
using System.Runtime.InteropServices;

namespace DorroRo {
	/// <summary>
	/// Hold an array of <see cref="ProductLineID"/>
	/// </summary>
	/// <seealso cref="ProductLineID"/>
	internal struct ProductLines {
		/// <summary>
		/// Number of instances contained in @productId
		/// </summary>
		public int count;

		/// <summary>
		/// Array of  instances. @productId[0] to @productId[count-1] contain valid instances
		/// </summary>
		[MarshalAs(UnmanagedType.ByValArray, SizeConst=64, ArraySubType=UnmanagedType.I4)]
		public ProductLineID[] productID;
	}
}
