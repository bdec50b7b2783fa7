/*
 * Exposes a native list of PackageReimbursementCouple records as a typed list. The base class gets
 * the handle and the native getItem, getCount and release functions, and GetInstance wraps each
 * item.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class PackageReimbursementCoupleList : AbstractDalverexList<PackageReimbursementCouple> {
		[DllImport("dorroro.dll")]
		internal static extern int PackageReimbursementCoupleList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int PackageReimbursementCoupleList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void PackageReimbursementCoupleList_release(int list);

		internal PackageReimbursementCoupleList(int pointer) : base(pointer, PackageReimbursementCoupleList_getItem, PackageReimbursementCoupleList_getCount, PackageReimbursementCoupleList_release) {
		}

		internal override PackageReimbursementCouple GetInstance(int value) {
			return new PackageReimbursementCouple(value);
		}

		/// <summary>
		/// Frees the native list and sets the handle to 0 afterwards.
		/// </summary>
		public void Dispose() {
			PackageReimbursementCoupleList_release(_pointer);
			_pointer = 0;
		}
	}
}
