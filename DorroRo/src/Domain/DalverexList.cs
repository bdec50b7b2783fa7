using DorroRo.Domain;

using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Native list of tree nodes, each wrapped as a Dalverex.
	/// </summary>
	public class DalverexList : AbstractDalverexList<Dalverex>
	{
		[DllImport("dorroro.dll")]
		internal static extern int DalverexList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int DalverexList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void DalverexList_release(int list);

		/// <summary>
		/// The delegates give the shared base class access to the Dalverex-specific count, item and
		/// release functions.
		/// </summary>
		internal DalverexList(int pointer) : base(pointer, new AbstractDalverexList<Dalverex>.GetItemDelegate(DalverexList_getItem), new AbstractDalverexList<Dalverex>.GetCountDelegate(DalverexList_getCount), new AbstractDalverexList<Dalverex>.ReleaseDelegate(DalverexList_release))
		{
		}

		/// <summary>
		/// Each item handle is wrapped separately, and its wrapper releases it.
		/// </summary>
		internal override Dalverex GetInstance(int value)
		{
			return new Dalverex(value);
		}

		/// <summary>
		/// Clears the handle after release so it is not passed on as a live handle.
		/// </summary>
		public void Dispose()
		{
			DalverexList_release(_pointer);
			_pointer = 0;
		}
	}

}
