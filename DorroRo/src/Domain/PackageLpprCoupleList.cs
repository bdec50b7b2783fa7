/*
 * Exposes a native list of PackageLpprCouple records as a typed list. The base class gets the
 * handle and the three native list functions, and GetInstance wraps each item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class PackageLpprCoupleList : AbstractDalverexList<PackageLpprCouple> {
		[DllImport("dorroro.dll")]
		internal static extern int PackageLpprCoupleList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int PackageLpprCoupleList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void PackageLpprCoupleList_release(int list);

		internal PackageLpprCoupleList(int pointer) : base(pointer, PackageLpprCoupleList_getItem, PackageLpprCoupleList_getCount, PackageLpprCoupleList_release) {
		}

		internal override PackageLpprCouple GetInstance(int value) {
			return new PackageLpprCouple(value);
		}

		/// <summary>
		/// Frees the native list and then sets the handle to 0.
		/// </summary>
		public void Dispose() {
			PackageLpprCoupleList_release(_pointer);
			_pointer = 0;
		}
	}
}
