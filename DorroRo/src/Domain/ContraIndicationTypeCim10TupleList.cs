/*
 * Presents a native list of Cim10 tuples as a managed list. It hands the base the dorroro.dll
 * item, count and release functions, and wraps each raw item pointer as a
 * ContraIndicationTypeCim10Tuple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ContraIndicationTypeCim10TupleList : AbstractDalverexList<ContraIndicationTypeCim10Tuple>
	{
		#region DLLImports
		[DllImport("dorroro.dll")]
		internal static extern int ContraIndicationTypeCim10TupleList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int ContraIndicationTypeCim10TupleList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void ContraIndicationTypeCim10TupleList_release(int list);
		#endregion
		#region internal
		internal ContraIndicationTypeCim10TupleList(int pointer)
			:base(pointer, ContraIndicationTypeCim10TupleList_getItem, ContraIndicationTypeCim10TupleList_getCount, ContraIndicationTypeCim10TupleList_release)
		{
		}

		internal override ContraIndicationTypeCim10Tuple GetInstance(int value)
		{
			// Each call builds a new wrapper object, even when given the same pointer twice.
			return new ContraIndicationTypeCim10Tuple(value);
		}
		#endregion
		#region destructors
		
		#endregion
		#region public

		public void Dispose()
		{
			ContraIndicationTypeCim10TupleList_release(_pointer);
			// Zeroing after release keeps the freed list handle from being passed to native code
			// again.
			_pointer = 0;
		}
		#endregion
	}
}
