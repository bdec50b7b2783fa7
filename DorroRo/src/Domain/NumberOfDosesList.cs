/*
 * Exposes a native list of NumberOfDoses records as a typed list. The constructor hands the base
 * class the list handle together with the native item, count and release functions, and
 * GetInstance wraps a raw item handle as a NumberOfDoses.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class NumberOfDosesList : AbstractDalverexList<NumberOfDoses> {
		[DllImport("dorroro.dll")]
		internal static extern int NumberOfDosesList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int NumberOfDosesList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void NumberOfDosesList_release(int list);

		internal NumberOfDosesList(int pointer) : base(pointer, NumberOfDosesList_getItem, NumberOfDosesList_getCount, NumberOfDosesList_release) {
		}

		internal override NumberOfDoses GetInstance(int value) {
			return new NumberOfDoses(value);
		}

		/// <summary>
		/// Frees the native list, then stores 0 as the handle.
		/// </summary>
		public void Dispose() {
			NumberOfDosesList_release(_pointer);
			_pointer = 0;
		}
	}
}
