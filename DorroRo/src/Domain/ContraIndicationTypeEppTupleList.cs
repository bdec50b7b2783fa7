/*
 * Adapts a native list of Epp tuples to the base list type. It passes the base the dorroro.dll
 * item, count and release functions and wraps each item pointer in a ContraIndicationTypeEppTuple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ContraIndicationTypeEppTupleList : AbstractDalverexList<ContraIndicationTypeEppTuple>
	{
		#region DLLImports
		[DllImport("dorroro.dll")]
		internal static extern int ContraIndicationTypeEppTupleList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int ContraIndicationTypeEppTupleList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void ContraIndicationTypeEppTupleList_release(int list);
		#endregion
		#region internal
		internal ContraIndicationTypeEppTupleList(int pointer)
			:base(pointer, ContraIndicationTypeEppTupleList_getItem, ContraIndicationTypeEppTupleList_getCount, ContraIndicationTypeEppTupleList_release)
		{
		}

		internal override ContraIndicationTypeEppTuple GetInstance(int value)
		{
			// A fresh wrapper is built on each call, holding the raw pointer it was given.
			return new ContraIndicationTypeEppTuple(value);
		}
		#endregion
		#region destructors
		
		#endregion
		#region public

		public void Dispose()
		{
			ContraIndicationTypeEppTupleList_release(_pointer);
			_pointer = 0;
		}
		#endregion
	}
}
