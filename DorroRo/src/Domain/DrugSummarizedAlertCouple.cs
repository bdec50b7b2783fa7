/*
 * Wraps one native record that pairs a summarized drug with its summarized alert, reached through
 * the handle in the inherited _pointer. Each getter asks the library for the linked object's
 * handle on every read and returns a new wrapper, or null when the library answers 0. Dispose and
 * the finalizer both release the record.
 */
namespace DorroRo.Domain
{
	using System.Runtime.InteropServices;
	
	public class DrugSummarizedAlertCouple : DalverexBean
	{
		
		[DllImport("dorroro.dll")]
		internal static extern int DrugSummarizedAlertCouple_getSummarizedAlert(int instance);
		
		[DllImport("dorroro.dll")]
		internal static extern int DrugSummarizedAlertCouple_getSummarizedDrug(int instance);
		
		[DllImport("dorroro.dll")]
		internal static extern void DrugSummarizedAlertCouple_release(int list);
		
		internal DrugSummarizedAlertCouple(int pointer) : 
				base(pointer)
		{
		}
		
		~DrugSummarizedAlertCouple()
		{
			DrugSummarizedAlertCouple_release(_pointer);
		}
		
		public void Dispose()
		{
			DrugSummarizedAlertCouple_release(_pointer);
			_pointer = 0;
		}
		
		public SummarizedAlert SummarizedAlert
		{
			get
			{
				int result = DrugSummarizedAlertCouple_getSummarizedAlert(_pointer);
				
				// A 0 handle means the pair has no alert, so callers must be ready for null.
				if(result != 0)
				{
					return new SummarizedAlert(result);
				}
				
				else
				{
					return null;
				}
			}
		}
		
		public SummarizedDrug SummarizedDrug
		{
			get
			{
				// Same rule as the alert getter: 0 from the library gives null, and any other
				// value gives a new SummarizedDrug wrapper on each read.
				int result = DrugSummarizedAlertCouple_getSummarizedDrug(_pointer);
				
				if(result != 0)
				{
					return new SummarizedDrug(result);
				}
				
				else
				{
					return null;
				}
			}
		}
	}
}
