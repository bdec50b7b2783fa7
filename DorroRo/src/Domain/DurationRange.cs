/*
 * Wraps a native duration range whose lower and upper bounds are separate PosologyDuration
 * records. Each bound is fetched from the library on every read and comes back as null when the
 * library returns handle 0. Dispose or the finalizer releases the range.
 */
namespace DorroRo.Domain
{
	using System.Runtime.InteropServices;
	
	public class DurationRange : DalverexBean
	{
		
		[DllImport("dorroro.dll")]
		internal static extern int DurationRange_getMax(int instance);
		
		[DllImport("dorroro.dll")]
		internal static extern int DurationRange_getMin(int instance);
		
		[DllImport("dorroro.dll")]
		internal static extern void DurationRange_release(int list);
		
		internal DurationRange(int pointer) : 
				base(pointer)
		{
		}
		
		~DurationRange()
		{
			DurationRange_release(_pointer);
		}
		
		public void Dispose()
		{
			DurationRange_release(_pointer);
			_pointer = 0;
		}
		
		public PosologyDuration Max
		{
			get
			{
				int result = DurationRange_getMax(_pointer);
				
				// A 0 handle means no upper bound, so callers get null and must not assume both
				// bounds exist.
				if(result != 0)
				{
					return new PosologyDuration(result);
				}
				
				else
				{
					return null;
				}
			}
		}
		
		public PosologyDuration Min
		{
			get
			{
				int result = DurationRange_getMin(_pointer);
				
				// Same 0-to-null rule as Max, applied to the lower bound.
				if(result != 0)
				{
					return new PosologyDuration(result);
				}
				
				else
				{
					return null;
				}
			}
		}
	}
}
