/*
 * Exposes a native list of PackagePriceScheduleItem records as a typed list. The base class gets
 * the handle and the native item, count and release functions, and GetInstance wraps each item.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class PackagePriceScheduleItemList : AbstractDalverexList<PackagePriceScheduleItem> {
		[DllImport("dorroro.dll")]
		internal static extern int PackagePriceScheduleItemList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int PackagePriceScheduleItemList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void PackagePriceScheduleItemList_release(int list);

		internal PackagePriceScheduleItemList(int pointer) : base(pointer, PackagePriceScheduleItemList_getItem, PackagePriceScheduleItemList_getCount, PackagePriceScheduleItemList_release) {
		}

		internal override PackagePriceScheduleItem GetInstance(int value) {
			return new PackagePriceScheduleItem(value);
		}

		/// <summary>
		/// Frees the native list, then sets the handle to 0.
		/// </summary>
		public void Dispose() {
			PackagePriceScheduleItemList_release(_pointer);
			_pointer = 0;
		}
	}
}
