/*
 * Exposes a native list of packs as a typed list. The base class gets the handle and the native
 * item, count and release functions, and GetInstance wraps each item handle as a Pack.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class PackList : AbstractDalverexList<Pack> {
		[DllImport("dorroro.dll")]
		internal static extern int PackList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int PackList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void PackList_release(int list);

		internal PackList(int pointer) : base(pointer, PackList_getItem, PackList_getCount, PackList_release) {
		}

		internal override Pack GetInstance(int value) {
			return new Pack(value);
		}

		/// <summary>
		/// Frees the native list, then sets the handle to 0.
		/// </summary>
		public void Dispose() {
			PackList_release(_pointer);
			_pointer = 0;
		}
	}
}
