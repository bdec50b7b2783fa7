/*
 * Exposes a native list of PackageLpprListCoupleSimplified records as a typed list. The base class
 * gets the handle plus the native getItem, getCount and release functions.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class PackageLpprListCoupleSimplifiedList : AbstractDalverexList<PackageLpprListCoupleSimplified> {
		[DllImport("dorroro.dll")]
		internal static extern int PackageLpprListCoupleSimplifiedList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int PackageLpprListCoupleSimplifiedList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void PackageLpprListCoupleSimplifiedList_release(int list);

		internal PackageLpprListCoupleSimplifiedList(int pointer) : base(pointer, PackageLpprListCoupleSimplifiedList_getItem, PackageLpprListCoupleSimplifiedList_getCount, PackageLpprListCoupleSimplifiedList_release) {
		}

		/// <summary>
		/// Turns a raw item handle into a wrapper; this wrapper has its own finalizer that releases
		/// the item.
		/// </summary>
		internal override PackageLpprListCoupleSimplified GetInstance(int value) {
			return new PackageLpprListCoupleSimplified(value);
		}

		/// <summary>
		/// Frees the native list and then stores 0 as the handle.
		/// </summary>
		public void Dispose() {
			PackageLpprListCoupleSimplifiedList_release(_pointer);
			_pointer = 0;
		}
	}
}
