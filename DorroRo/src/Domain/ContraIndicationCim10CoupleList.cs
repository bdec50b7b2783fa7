/*
 * Exposes a native list of contra-indication/Cim10 couples from dorroro.dll as an
 * AbstractDalverexList. The base class receives the native functions that fetch an item handle by
 * index, read the count and release the list. GetInstance turns each item handle into a
 * ContraIndicationCim10Couple, and Dispose releases the native list and zeroes the handle.
 */
namespace DorroRo.Domain
{
	using System;
	using System.Runtime.InteropServices;

	public class ContraIndicationCim10CoupleList : AbstractDalverexList<ContraIndicationCim10Couple>
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="DorroRo.Domain.ContraIndicationCim10CoupleList"/> class.
		/// This constructor must not be called by the developer.
		/// </summary>
		/// <param name="pointer">A pointer.</param>
		internal ContraIndicationCim10CoupleList(Int32 pointer) :
			base(pointer, ContraIndicationCim10CoupleList_getItem, ContraIndicationCim10CoupleList_getCount, ContraIndicationCim10CoupleList_release)
		{ }

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationCim10CoupleList_getItem")]
		internal static extern int ContraIndicationCim10CoupleList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationCim10CoupleList_getCount")]
		internal static extern int ContraIndicationCim10CoupleList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationCim10CoupleList_release")]
		internal static extern void ContraIndicationCim10CoupleList_release(int list);

		internal override ContraIndicationCim10Couple GetInstance(int value)
		{
			// The handle is wrapped as given, with no check for zero.
			return new ContraIndicationCim10Couple(value);
		}

		public void Dispose()
		{
			ContraIndicationCim10CoupleList_release(_pointer);
			_pointer = 0;
		}
	}
}
