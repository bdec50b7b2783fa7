/*
 * Exposes a native list of Unit handles through the generic list base, handing it the native item,
 * count and release functions as delegates.
 */
using DorroRo.Domain;

using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class UnitList : AbstractDalverexList<Unit>
	{
		[DllImport("dorroro.dll")]
		internal static extern int UnitList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int UnitList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void UnitList_release(int list);

		internal UnitList(int pointer) : base(pointer, new AbstractDalverexList<Unit>.GetItemDelegate(UnitList_getItem), new AbstractDalverexList<Unit>.GetCountDelegate(UnitList_getCount), new AbstractDalverexList<Unit>.ReleaseDelegate(UnitList_release))
		{
		}

		/// <summary>
		/// Turns an item handle from the native list into a Unit wrapper over that same handle.
		/// </summary>
		internal override Unit GetInstance(int value)
		{
			return new Unit(value);
		}

		public void Dispose()
		{
			UnitList_release(_pointer);
			_pointer = 0;
		}
	}

}
