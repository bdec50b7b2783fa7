/*
 * Presents a native list of CommonNameGroup handles as a typed list. The base class receives the
 * three native list functions, and GetInstance wraps each item handle.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain {
	public class CommonNameGroupList : AbstractDalverexList<CommonNameGroup> {

		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupList_getItem(int list,int index);
		
		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void CommonNameGroupList_release(int list);

		internal CommonNameGroupList(int pointer) : base(pointer, CommonNameGroupList_getItem, CommonNameGroupList_getCount, CommonNameGroupList_release)
		{
		}

		internal override CommonNameGroup GetInstance(int value)
		{
			return new CommonNameGroup(value);
		}

		public void Dispose()
		{
			CommonNameGroupList_release(_pointer);
			// The handle is reset to 0 after release.
			_pointer = 0;
		}

	}
}
