/*
 * Exposes a native list of class/severity records as a typed list: the constructor gives the base
 * class the library's item, count and release entry points, and GetInstance turns each raw item
 * handle into a wrapper object.
 */
namespace DorroRo.Domain
{
	using System.Runtime.InteropServices;
	
	public class DrugInteractionClassSeverityCoupleList : AbstractDalverexList<DrugInteractionClassSeverityCouple>
	{
		
		[DllImport("dorroro.dll")]
		internal static extern int DrugInteractionClassSeverityCoupleList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int DrugInteractionClassSeverityCoupleList_getCount(int list);
		
		[DllImport("dorroro.dll")]
		internal static extern void DrugInteractionClassSeverityCoupleList_release(int list);
		
		internal DrugInteractionClassSeverityCoupleList(int pointer) : 
				base(pointer, DrugInteractionClassSeverityCoupleList_getItem, DrugInteractionClassSeverityCoupleList_getCount, DrugInteractionClassSeverityCoupleList_release)
		{
		}
		
		/// <summary>
		/// Receives one item handle and wraps it unchanged, with no check for 0.
		/// </summary>
		internal override DrugInteractionClassSeverityCouple GetInstance(int value)
		{
			return new DrugInteractionClassSeverityCouple(value);
		}
		
		public void Dispose()
		{
			// Releases the whole native list, then zeroes the handle so this instance no longer
			// refers to it.
			DrugInteractionClassSeverityCoupleList_release(_pointer);
			_pointer = 0;
		}
	}
}
