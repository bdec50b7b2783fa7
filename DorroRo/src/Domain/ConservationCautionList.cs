namespace DorroRo.Domain
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// List of storage precautions whose items and count are read through the native callbacks.
	/// </summary>
	public class ConservationCautionList : AbstractDalverexList<ConservationCaution>
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="DorroRo.Domain.ConservationCautionList"/> class.
		/// This constructor must not be called by the developer.
		/// </summary>
		/// <param name="pointer">A pointer.</param>
		internal ConservationCautionList(Int32 pointer) :
			base(pointer, ConservationCautionList_getItem, ConservationCautionList_getCount, ConservationCautionList_release)
		{ }

		[DllImport("dorroro.dll", EntryPoint = "ConservationCautionList_getItem")]
		internal static extern int ConservationCautionList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "ConservationCautionList_getCount")]
		internal static extern int ConservationCautionList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "ConservationCautionList_release")]
		internal static extern void ConservationCautionList_release(int list);

		/// <summary>
		/// Wraps the raw item handle; the new wrapper's finalizer releases it independently of the
		/// list.
		/// </summary>
		internal override ConservationCaution GetInstance(int value)
		{
			return new ConservationCaution(value);
		}

		/// <summary>
		/// Frees the whole native list; item wrappers made earlier still hold their own handles.
		/// </summary>
		public void Dispose()
		{
			ConservationCautionList_release(_pointer);
			_pointer = 0;
		}

	}
}
