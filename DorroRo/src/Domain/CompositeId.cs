/*
 * Wraps a native identifier made of a numeric id and a composite type, plus lists of such
 * identifiers, from dorroro.dll. Both getters pass the stored handle straight to native calls and
 * return the results unchanged. The list wrapper gives its base the native item, count and release
 * functions and wraps each item handle through GetInstance.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class CompositeId : DalverexBean
	{
		// ******************** CompositeId ********************
		[DllImport("dorroro.dll")]
		internal static extern CompositeType CompositeId_getCompositeType(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int CompositeId_getId(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void CompositeId_release(int list);
		internal CompositeId(int pointer) : base(pointer) {}
		~CompositeId()
		{
			CompositeId_release(_pointer);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			CompositeId_release(_pointer);
			_pointer = 0;
		}
		public CompositeType CompositeType
		{
			get {
				// Returned by value from native code, with no zero-to-null mapping.
				return CompositeId_getCompositeType(_pointer);
			}
		}
		public int Id
		{
			get {
				// Plain integer read with no check. A 0 here is just a value, not a missing
				// record.
				return CompositeId_getId(_pointer);
			}
		}
	}
	public class CompositeIdList : AbstractDalverexList<CompositeId>
	{
		// ******************** CompositeIdList ********************
		[DllImport("dorroro.dll")]
		internal static extern int CompositeIdList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int CompositeIdList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void CompositeIdList_release(int list);
		internal CompositeIdList(int pointer) : base(pointer,
			new GetItemDelegate(CompositeIdList_getItem),
			new GetCountDelegate(CompositeIdList_getCount),
			new ReleaseDelegate(CompositeIdList_release)
		) {}
		/// <summary>
		/// Each raw item handle becomes a new CompositeId, with no zero check.
		/// </summary>
		internal override CompositeId GetInstance(int value)
		{
			return new CompositeId(value);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			CompositeIdList_release(_pointer);
			_pointer = 0;
		}
	}
}
