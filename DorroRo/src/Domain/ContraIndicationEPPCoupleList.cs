/*
 * Presents a native list of contra-indication/Epp couples as an AbstractDalverexList. The base
 * class receives the dorroro.dll functions for item-by-index, count and release. GetInstance wraps
 * each item handle in a ContraIndicationEPPCouple, and Dispose releases the native list and sets
 * the handle to zero.
 */
namespace DorroRo.Domain
{
	using System;
	using System.Runtime.InteropServices;

	public class ContraIndicationEPPCoupleList : AbstractDalverexList<ContraIndicationEPPCouple>
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="DorroRo.Domain.ContraIndicationEPPCoupleList"/> class.
		/// This constructor must not be called by the developer.
		/// </summary>
		/// <param name="pointer">A pointer.</param>
		internal ContraIndicationEPPCoupleList(Int32 pointer) :
			base(pointer, ContraIndicationEPPCoupleList_getItem, ContraIndicationEPPCoupleList_getCount, ContraIndicationEPPCoupleList_release)
		{ }

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationEPPCoupleList_getItem")]
		internal static extern int ContraIndicationEPPCoupleList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationEPPCoupleList_getCount")]
		internal static extern int ContraIndicationEPPCoupleList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationEPPCoupleList_release")]
		internal static extern void ContraIndicationEPPCoupleList_release(int list);

		internal override ContraIndicationEPPCouple GetInstance(int value)
		{
			// Every call builds a new wrapper with its own finalizer, and a zero handle is wrapped
			// too.
			return new ContraIndicationEPPCouple(value);
		}

		public void Dispose()
		{
			ContraIndicationEPPCoupleList_release(_pointer);
			_pointer = 0;
		}
	}
}
