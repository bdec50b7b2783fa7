/*
 * Exposes a native list of Update handles through the generic list base, passing it the native
 * item, count and release functions as delegates.
 */
using DorroRo.Domain;

using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class UpdateList : AbstractDalverexList<Update>
	{
		[DllImport("dorroro.dll")]
		internal static extern int UpdateList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int UpdateList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void UpdateList_release(int list);

		internal UpdateList(int pointer) : base(pointer, new AbstractDalverexList<Update>.GetItemDelegate(UpdateList_getItem), new AbstractDalverexList<Update>.GetCountDelegate(UpdateList_getCount), new AbstractDalverexList<Update>.ReleaseDelegate(UpdateList_release))
		{
		}

		/// <summary>
		/// Wraps an item handle from the native list in an Update over that same handle.
		/// </summary>
		internal override Update GetInstance(int value)
		{
			return new Update(value);
		}

		public void Dispose()
		{
			UpdateList_release(_pointer);
			_pointer = 0;
		}
	}

}
