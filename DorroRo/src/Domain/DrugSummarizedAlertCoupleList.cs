/*
 * Typed list over a native list of drug/alert pairs; the base class is given the item, count and
 * release calls, and GetInstance wraps each item handle as a DrugSummarizedAlertCouple.
 */
namespace DorroRo.Domain
{
	using System.Runtime.InteropServices;
	
	public class DrugSummarizedAlertCoupleList : AbstractDalverexList<DrugSummarizedAlertCouple>
	{
		
		[DllImport("dorroro.dll")]
		internal static extern int DrugSummarizedAlertCoupleList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int DrugSummarizedAlertCoupleList_getCount(int list);
		
		[DllImport("dorroro.dll")]
		internal static extern void DrugSummarizedAlertCoupleList_release(int list);
		
		internal DrugSummarizedAlertCoupleList(int pointer) : 
				base(pointer, DrugSummarizedAlertCoupleList_getItem, DrugSummarizedAlertCoupleList_getCount, DrugSummarizedAlertCoupleList_release)
		{
		}
		
		/// <summary>
		/// Creates a new wrapper for each handle passed in, without checking it for 0.
		/// </summary>
		internal override DrugSummarizedAlertCouple GetInstance(int value)
		{
			return new DrugSummarizedAlertCouple(value);
		}
		
		public void Dispose()
		{
			// Frees the native list and sets the handle to 0.
			DrugSummarizedAlertCoupleList_release(_pointer);
			_pointer = 0;
		}
	}
}
