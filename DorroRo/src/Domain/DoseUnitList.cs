using DorroRo.Domain;

using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// A list of DoseUnit codes; item and count access go through the delegates handed to the base
	/// class.
	/// </summary>
	public class DoseUnitList : AbstractDalverexList<DoseUnit>
	{
		[DllImport("dorroro.dll")]
		internal static extern int DoseUnitList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int DoseUnitList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void DoseUnitList_release(int list);

		/// <summary>
		/// The three native functions are wrapped in delegates so the shared base class can iterate
		/// and release any list type.
		/// </summary>
		internal DoseUnitList(int pointer) : base(pointer, new AbstractDalverexList<DoseUnit>.GetItemDelegate(DoseUnitList_getItem), new AbstractDalverexList<DoseUnit>.GetCountDelegate(DoseUnitList_getCount), new AbstractDalverexList<DoseUnit>.ReleaseDelegate(DoseUnitList_release))
		{
		}

		/// <summary>
		/// Each item the native list returns is the code of a DoseUnit value, so it is only
		/// converted.
		/// </summary>
		internal override DoseUnit GetInstance(int value)
		{
			return (DoseUnit)value;
		}

		/// <summary>
		/// Releases the list handle and clears it so later native calls receive 0.
		/// </summary>
		public void Dispose()
		{
			DoseUnitList_release(_pointer);
			_pointer = 0;
		}
	}

}
