/*
 * Exposes a native list of UpdateInfo handles through the generic list base, which receives the
 * native item, count and release functions as delegates.
 */
using DorroRo.Domain;

using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class UpdateInfoList : AbstractDalverexList<UpdateInfo>
	{
		[DllImport("dorroro.dll")]
		internal static extern int UpdateInfoList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int UpdateInfoList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void UpdateInfoList_release(int list);

		internal UpdateInfoList(int pointer) : base(pointer, new AbstractDalverexList<UpdateInfo>.GetItemDelegate(UpdateInfoList_getItem), new AbstractDalverexList<UpdateInfo>.GetCountDelegate(UpdateInfoList_getCount), new AbstractDalverexList<UpdateInfo>.ReleaseDelegate(UpdateInfoList_release))
		{
		}

		internal override UpdateInfo GetInstance(int value)
		{
			// Each item handle read from the native list is wrapped in an UpdateInfo over that
			// same handle.
			return new UpdateInfo(value);
		}

		public void Dispose()
		{
			UpdateInfoList_release(_pointer);
			_pointer = 0;
		}
	}

}
