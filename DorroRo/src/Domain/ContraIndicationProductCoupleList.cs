/*
 * Presents a native list of contra-indication/product couples as an AbstractDalverexList. The base
 * class receives the dorroro.dll entry points for fetching an item handle by index, reading the
 * count and releasing the list. GetInstance wraps each item handle in a
 * ContraIndicationProductCouple, and Dispose releases the list and resets the handle to zero.
 */
namespace DorroRo.Domain
{
	using System;
	using System.Runtime.InteropServices;

	public class ContraIndicationProductCoupleList : AbstractDalverexList<ContraIndicationProductCouple>
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="DorroRo.Domain.ContraIndicationProductCoupleList"/> class.
		/// This constructor must not be called by the developer.
		/// </summary>
		/// <param name="pointer">A pointer.</param>
		internal ContraIndicationProductCoupleList(Int32 pointer) :
			base(pointer, ContraIndicationProductCoupleList_getItem, ContraIndicationProductCoupleList_getCount, ContraIndicationProductCoupleList_release)
		{ }

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationProductCoupleList_getItem")]
		internal static extern int ContraIndicationProductCoupleList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationProductCoupleList_getCount")]
		internal static extern int ContraIndicationProductCoupleList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationProductCoupleList_release")]
		internal static extern void ContraIndicationProductCoupleList_release(int list);

		internal override ContraIndicationProductCouple GetInstance(int value)
		{
			return new ContraIndicationProductCouple(value);
		}

		public void Dispose()
		{
			// Zeroing the handle after release leaves the object holding no native list.
			ContraIndicationProductCoupleList_release(_pointer);
			_pointer = 0;
		}
	}
}
