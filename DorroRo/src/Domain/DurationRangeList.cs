/*
 * Typed list of DurationRange records built from a native list handle; the base class gets the
 * item, count and release calls from the library.
 */
namespace DorroRo.Domain
{
	using System.Runtime.InteropServices;
	
	public class DurationRangeList : AbstractDalverexList<DurationRange>
	{
		
		[DllImport("dorroro.dll")]
		internal static extern int DurationRangeList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int DurationRangeList_getCount(int list);
		
		[DllImport("dorroro.dll")]
		internal static extern void DurationRangeList_release(int list);
		
		internal DurationRangeList(int pointer) : 
				base(pointer, DurationRangeList_getItem, DurationRangeList_getCount, DurationRangeList_release)
		{
		}
		
		/// <summary>
		/// Wraps each item handle as a new DurationRange without checking it for 0.
		/// </summary>
		internal override DurationRange GetInstance(int value)
		{
			return new DurationRange(value);
		}
		
		public void Dispose()
		{
			DurationRangeList_release(_pointer);
			_pointer = 0;
		}
	}
}
