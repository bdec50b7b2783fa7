namespace DorroRo.Domain
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// List of contraindications backed by a native list handle.
	/// </summary>
	public class ContraIndicationList : AbstractDalverexList<ContraIndication>
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="DorroRo.Domain.ContraIndicationList"/> class.
		/// This constructor must not be called by the developer.
		/// </summary>
		/// <param name="pointer">A pointer.</param>
		internal ContraIndicationList(Int32 pointer) :
			base(pointer, ContraIndicationList_getItem, ContraIndicationList_getCount, ContraIndicationList_release)
		{ }

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationList_getItem")]
		internal static extern int ContraIndicationList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationList_getCount")]
		internal static extern int ContraIndicationList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationList_release")]
		internal static extern void ContraIndicationList_release(int list);

		/// <summary>
		/// Every call creates a fresh wrapper, so two reads of the same index give distinct
		/// objects.
		/// </summary>
		internal override ContraIndication GetInstance(int value)
		{
			return new ContraIndication(value);
		}

		/// <summary>
		/// Releases the list handle and zeroes it so it is not released again through this path.
		/// </summary>
		public void Dispose()
		{
			ContraIndicationList_release(_pointer);
			_pointer = 0;
		}
	}
}
