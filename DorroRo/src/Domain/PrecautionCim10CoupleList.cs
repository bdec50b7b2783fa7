/*
 * Exposes a native list of precaution, Cim10 and product links from dorroro.dll. The constructor
 * hands the library's getItem, getCount and release functions to the list base, and GetInstance
 * wraps each raw item handle.
 */
using System.Runtime.InteropServices;
namespace DorroRo.Domain
{
	public class PrecautionCim10CoupleList : AbstractDalverexList<PrecautionCim10Couple>
	{

		[DllImport("dorroro.dll", EntryPoint="PrecautionCim10CoupleList_getItem")]
		internal static extern int PrecautionCim10CoupleList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint="PrecautionCim10CoupleList_getCount")]
		internal static extern int PrecautionCim10CoupleList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint="PrecautionCim10CoupleList_release")]
		internal static extern void PrecautionCim10CoupleList_release(int list);

		internal PrecautionCim10CoupleList(int pointer) : base(pointer, PrecautionCim10CoupleList_getItem, PrecautionCim10CoupleList_getCount, PrecautionCim10CoupleList_release)
        {
		}

		internal override PrecautionCim10Couple GetInstance(int value)
        {
			return new PrecautionCim10Couple(value);
		}

		public void Dispose() {
			// Releases the whole native list, then sets the handle to 0 so the freed value is not
			// passed again.
			PrecautionCim10CoupleList_release(_pointer);
			_pointer = 0;
		}
	}
}
