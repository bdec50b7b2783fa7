/*
 * Exposes a native list of units from dorroro.dll by handing the library's item, count and release
 * functions to the generic list base, and wraps each raw item handle as a PosologyUnit.
 */
using System.Runtime.InteropServices;
namespace DorroRo.Domain
{
	public class PosologyUnitList : AbstractDalverexList<PosologyUnit>
	{

		[DllImport("dorroro.dll", EntryPoint="PosologyUnitList_getItem")]
		internal static extern int PosologyUnitList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint="PosologyUnitList_getCount")]
		internal static extern int PosologyUnitList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint="PosologyUnitList_release")]
		internal static extern void PosologyUnitList_release(int list);

		internal PosologyUnitList(int pointer) : base(pointer, PosologyUnitList_getItem, PosologyUnitList_getCount, PosologyUnitList_release)
        {
		}

		internal override PosologyUnit GetInstance(int value)
        {
			return new PosologyUnit(value);
		}

		public void Dispose() {
			// After the release the handle is set to 0, so the freed value is not passed again.
			PosologyUnitList_release(_pointer);
			_pointer = 0;
		}
	}
}
