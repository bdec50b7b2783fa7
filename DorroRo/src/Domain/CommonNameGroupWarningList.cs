/*
 * Wraps a native warning-list record, and lists of such records, from dorroro.dll. Each object
 * keeps an integer handle that every getter passes to native code. The couples getter returns
 * another handle-backed list, and Homogeneous turns a native char flag into a bool. The list class
 * supplies its base with the native item, count and release functions and wraps each item handle
 * through GetInstance. Dispose releases the native object and zeroes the handle, and the finalizer
 * releases it as well.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class CommonNameGroupWarningList : DalverexBean
	{
		// ******************** CommonNameGroupWarningList ********************
		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupWarningList_getWarningCommentCouples(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char CommonNameGroupWarningList_isHomogeneous(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void CommonNameGroupWarningList_release(int list);
		internal CommonNameGroupWarningList(int pointer) : base(pointer) {}
		~CommonNameGroupWarningList()
		{
			CommonNameGroupWarningList_release(_pointer);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			CommonNameGroupWarningList_release(_pointer);
			_pointer = 0;
		}
		public WarningCommentCoupleList WarningCommentCouples
		{
			get {
				// There is no zero check here, so a 0 handle from native code still produces a
				// list wrapper around 0. Each read also creates a new wrapper.
				return new WarningCommentCoupleList(CommonNameGroupWarningList_getWarningCommentCouples(_pointer));
			}
		}
		public bool Homogeneous
		{
			get {
				return CommonNameGroupWarningList_isHomogeneous(_pointer) > 0;
			}
		}
	}
	public class CommonNameGroupWarningListList : AbstractDalverexList<CommonNameGroupWarningList>
	{
		// ******************** CommonNameGroupWarningListList ********************
		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupWarningListList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupWarningListList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void CommonNameGroupWarningListList_release(int list);
		internal CommonNameGroupWarningListList(int pointer) : base(pointer,
			new GetItemDelegate(CommonNameGroupWarningListList_getItem),
			new GetCountDelegate(CommonNameGroupWarningListList_getCount),
			new ReleaseDelegate(CommonNameGroupWarningListList_release)
		) {}
		/// <summary>
		/// Builds the element wrapper directly from the raw item handle, with no zero check.
		/// </summary>
		internal override CommonNameGroupWarningList GetInstance(int value)
		{
			return new CommonNameGroupWarningList(value);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			CommonNameGroupWarningListList_release(_pointer);
			_pointer = 0;
		}
	}
}
