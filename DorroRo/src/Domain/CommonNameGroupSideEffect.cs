/*
 * Wraps native side-effect link records and lists of them from dorroro.dll as managed objects that
 * each hold an integer handle. Every getter passes the stored handle to a native function. Getters
 * that return another record wrap a nonzero handle in a new wrapper and turn zero into null. The
 * list class gives its base the native item, count and release functions and wraps each item
 * handle through GetInstance. The native object is released from Dispose, which then sets the
 * handle to zero, and from the finalizer.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class CommonNameGroupSideEffect : DalverexBean
	{
		// ******************** CommonNameGroupSideEffect ********************
		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupSideEffect_getCommonNameGroup(int instance);
		[DllImport("dorroro.dll")]
		internal static extern Frequency CommonNameGroupSideEffect_getFrequency(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupSideEffect_getId(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupSideEffect_getSideEffect(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void CommonNameGroupSideEffect_release(int list);
		internal CommonNameGroupSideEffect(int pointer) : base(pointer) {}
		~CommonNameGroupSideEffect()
		{
			CommonNameGroupSideEffect_release(_pointer);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			CommonNameGroupSideEffect_release(_pointer);
			_pointer = 0;
		}
		public CommonNameGroup CommonNameGroup
		{
			get {
				// A native result of 0 means no linked group. For example, 0 gives null while 4711
				// gives a new CommonNameGroup over 4711. Each read builds a fresh wrapper, so two
				// reads never return the same object.
				int res = CommonNameGroupSideEffect_getCommonNameGroup(_pointer);
				if (res != 0)
					return new CommonNameGroup(res);
				return null;
			}
		}
		public Frequency Frequency
		{
			get {
				// The value comes back by value straight from native code, so there is no
				// zero-to-null mapping here.
				return CommonNameGroupSideEffect_getFrequency(_pointer);
			}
		}
		public int Id
		{
			get {
				return CommonNameGroupSideEffect_getId(_pointer);
			}
		}
		public SideEffect SideEffect
		{
			get {
				// The same zero check as CommonNameGroup applies: 0 gives null, and any other
				// handle gets a new SideEffect wrapper.
				int res = CommonNameGroupSideEffect_getSideEffect(_pointer);
				if (res != 0)
					return new SideEffect(res);
				return null;
			}
		}
	}
	public class CommonNameGroupSideEffectList : AbstractDalverexList<CommonNameGroupSideEffect>
	{
		// ******************** CommonNameGroupSideEffectList ********************
		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupSideEffectList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupSideEffectList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void CommonNameGroupSideEffectList_release(int list);
		internal CommonNameGroupSideEffectList(int pointer) : base(pointer,
			new GetItemDelegate(CommonNameGroupSideEffectList_getItem),
			new GetCountDelegate(CommonNameGroupSideEffectList_getCount),
			new ReleaseDelegate(CommonNameGroupSideEffectList_release)
		) {}
		/// <summary>
		/// Wraps a raw item handle as an element. Unlike the single-reference getters, it does not
		/// check for zero.
		/// </summary>
		internal override CommonNameGroupSideEffect GetInstance(int value)
		{
			return new CommonNameGroupSideEffect(value);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			CommonNameGroupSideEffectList_release(_pointer);
			_pointer = 0;
		}
	}
}
