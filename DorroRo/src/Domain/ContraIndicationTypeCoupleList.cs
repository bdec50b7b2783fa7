/*
 * Exposes a native list of type and contra-indication couples through the base list. The base
 * receives the three dorroro.dll functions for item lookup, count and release.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ContraIndicationTypeCoupleList : AbstractDalverexList<ContraIndicationTypeCouple>
	{
		#region DLLImports
		[DllImport("dorroro.dll")]
		internal static extern int ContraIndicationTypeCoupleList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int ContraIndicationTypeCoupleList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void ContraIndicationTypeCoupleList_release(int list);
		#endregion
		#region internal
		internal ContraIndicationTypeCoupleList(int pointer)
			:base(pointer, ContraIndicationTypeCoupleList_getItem, ContraIndicationTypeCoupleList_getCount, ContraIndicationTypeCoupleList_release)
		{
		}

		internal override ContraIndicationTypeCouple GetInstance(int value)
		{
			// Turns one raw item pointer into a ContraIndicationTypeCouple, creating a new wrapper
			// on every call.
			return new ContraIndicationTypeCouple(value);
		}
		#endregion
		#region destructors
		
		#endregion
		#region public

		public void Dispose()
		{
			// Releases the native list, then sets the handle to 0 so it is not passed on again.
			ContraIndicationTypeCoupleList_release(_pointer);
			_pointer = 0;
		}
		#endregion
	}
}
