/*
 * Wraps a native record that couples a product with an AldAtcList, and a list of such couples,
 * reading both parts from dorroro.dll through the integer handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class ProductAldAtcListCouple : DalverexBean {

		[DllImport("dorroro.dll")]
		internal static extern int ProductAldAtcListCouple_getAldAtcList(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int ProductAldAtcListCouple_getProduct(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void ProductAldAtcListCouple_release(int list);

		internal ProductAldAtcListCouple(int pointer) : base(pointer) {}
		~ProductAldAtcListCouple() {
			ProductAldAtcListCouple_release(_pointer);
		}
		/// <summary>
		/// Releases the native couple now and sets the handle to 0, so later reads of its parts
		/// send 0 to the native library.
		/// </summary>
		public void Dispose() {
			ProductAldAtcListCouple_release(_pointer);
			_pointer = 0;
		}

		public AldAtcList AldAtcList {
			get {
				// A new AldAtcList wrapper is created around the returned handle on each read.
				return new AldAtcList(ProductAldAtcListCouple_getAldAtcList(_pointer));
			}
		}
		public Product Product {
			get {
				// 0 means no product and gives null; otherwise a new Product wrapper takes the
				// handle and releases it when disposed or finalized.
				int p = ProductAldAtcListCouple_getProduct(_pointer);
				if (p != 0) return new Product(p);
				return null;
			}
		}

	}

	public class ProductAldAtcListCoupleList : AbstractDalverexList<ProductAldAtcListCouple> {

		[DllImport("dorroro.dll")]
		internal static extern int ProductAldAtcListCoupleList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int ProductAldAtcListCoupleList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void ProductAldAtcListCoupleList_release(int list);

		/// <summary>
		/// Gives the base list this couple list's handle with its native item, count and release
		/// functions.
		/// </summary>
		internal ProductAldAtcListCoupleList(int pointer) : base(pointer, ProductAldAtcListCoupleList_getItem, ProductAldAtcListCoupleList_getCount, ProductAldAtcListCoupleList_release) {}

		internal override ProductAldAtcListCouple GetInstance(int value) {
			return new ProductAldAtcListCouple(value);
		}

		public void Dispose() {
			ProductAldAtcListCoupleList_release(_pointer);
			_pointer = 0;
		}

	}
}
