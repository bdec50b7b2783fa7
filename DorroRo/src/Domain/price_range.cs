/*
 * Wraps a native price range and a list of price ranges. The range exposes its minimum and maximum
 * price as float values, read from dorroro.dll on each access. The list type turns raw item
 * handles into PriceRange wrappers.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class PriceRange : DalverexBean {

		[DllImport("dorroro.dll")]
		internal static extern float PriceRange_getMaxPrice(int instance);
		[DllImport("dorroro.dll")]
		internal static extern float PriceRange_getMinPrice(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void PriceRange_release(int list);

		internal PriceRange(int pointer) : base(pointer) {}
		~PriceRange() {
			PriceRange_release(_pointer);
		}
		/// <summary>
		/// Releases the native range now and zeroes the handle, so later reads pass 0 to the native
		/// getters.
		/// </summary>
		public void Dispose() {
			PriceRange_release(_pointer);
			_pointer = 0;
		}

		/// <summary>
		/// The value is read live from the native record; the wrapper keeps no copy of either
		/// price.
		/// </summary>
		public float MaxPrice {
			get {
				return PriceRange_getMaxPrice(_pointer);
			}
		}
		public float MinPrice {
			get {
				return PriceRange_getMinPrice(_pointer);
			}
		}

	}

	public class PriceRangeList : AbstractDalverexList<PriceRange> {

		[DllImport("dorroro.dll")]
		internal static extern int PriceRangeList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int PriceRangeList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void PriceRangeList_release(int list);

		internal PriceRangeList(int pointer) : base(pointer, PriceRangeList_getItem, PriceRangeList_getCount, PriceRangeList_release) {}

		/// <summary>
		/// Wraps a raw item handle from the native list as a PriceRange.
		/// </summary>
		internal override PriceRange GetInstance(int value) {
			return new PriceRange(value);
		}

		public void Dispose() {
			PriceRangeList_release(_pointer);
			_pointer = 0;
		}

	}
}
