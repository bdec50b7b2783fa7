/*
 * Exposes a native list of precautions from dorroro.dll, passing the library's item, count and
 * release functions to the generic list base and wrapping each raw item handle as a Precaution.
 */
using System.Runtime.InteropServices;
namespace DorroRo.Domain
{
	public class PrecautionList : AbstractDalverexList<Precaution>
	{

		[DllImport("dorroro.dll", EntryPoint="PrecautionList_getItem")]
		internal static extern int PrecautionList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint="PrecautionList_getCount")]
		internal static extern int PrecautionList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint="PrecautionList_release")]
		internal static extern void PrecautionList_release(int list);

		internal PrecautionList(int pointer) : base(pointer, PrecautionList_getItem, PrecautionList_getCount, PrecautionList_release)
        {
		}

		internal override Precaution GetInstance(int value)
        {
			return new Precaution(value);
		}

		public void Dispose() {
			// Frees the native list and zeroes the handle afterwards.
			PrecautionList_release(_pointer);
			_pointer = 0;
		}
	}
}
