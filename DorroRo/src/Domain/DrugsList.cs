/*
 * Typed list of Drugs records; the base class receives the native item, count and release calls,
 * and GetInstance wraps each item handle.
 */
namespace DorroRo.Domain
{
	using System.Runtime.InteropServices;
	
	public class DrugsList : AbstractDalverexList<Drugs>
	{
		
		[DllImport("dorroro.dll")]
		internal static extern int DrugsList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int DrugsList_getCount(int list);
		
		[DllImport("dorroro.dll")]
		internal static extern void DrugsList_release(int list);
		
		internal DrugsList(int pointer) : 
				base(pointer, DrugsList_getItem, DrugsList_getCount, DrugsList_release)
		{
		}
		
		internal override Drugs GetInstance(int value)
		{
			return new Drugs(value);
		}
		
		public void Dispose()
		{
			// Frees the native list and zeroes the handle.
			DrugsList_release(_pointer);
			_pointer = 0;
		}
	}
}
