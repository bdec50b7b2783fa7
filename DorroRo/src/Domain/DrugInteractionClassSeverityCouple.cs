/*
 * Wraps one native record pairing an interaction class with a severity and two comments, held
 * through the int handle in the inherited _pointer. Nothing is cached: each property getter calls
 * dorroro.dll again with the current handle. The native record is freed either by Dispose, which
 * also zeroes the handle, or by the finalizer.
 */
namespace DorroRo.Domain
{
	using System;
	using System.Runtime.InteropServices;
	
	public class DrugInteractionClassSeverityCouple : DalverexBean
	{
		
		[DllImport("dorroro.dll")]
		internal static extern int DrugInteractionClassSeverityCouple_getDrugInteractionClass(int instance);
		
		[DllImport("dorroro.dll")]
		internal static extern IntPtr DrugInteractionClassSeverityCouple_getPrecautionComment(int instance);
		
		[DllImport("dorroro.dll")]
		internal static extern IntPtr DrugInteractionClassSeverityCouple_getRiskComment(int instance);
		
		[DllImport("dorroro.dll")]
		internal static extern InteractionSeverityType DrugInteractionClassSeverityCouple_getSeverity(int instance);
		
		[DllImport("dorroro.dll")]
		internal static extern void DrugInteractionClassSeverityCouple_release(int list);
		
		internal DrugInteractionClassSeverityCouple(int pointer) : 
				base(pointer)
		{
		}
		
		/// <summary>
		/// Runs during garbage collection and releases whatever handle _pointer holds at that
		/// moment, including 0 if Dispose already ran.
		/// </summary>
		~DrugInteractionClassSeverityCouple()
		{
			DrugInteractionClassSeverityCouple_release(_pointer);
		}
		
		public void Dispose()
		{
			DrugInteractionClassSeverityCouple_release(_pointer);
			// After release the instance holds handle 0, so any later property read passes 0 to
			// the library.
			_pointer = 0;
		}
		
		public DrugInteractionClass DrugInteractionClass
		{
			get
			{
				int result = DrugInteractionClassSeverityCouple_getDrugInteractionClass(_pointer);
				
				// The library returns 0 when there is no linked class, so this getter returns null
				// rather than a wrapper around 0.
				if(result != 0)
				{
					return new DrugInteractionClass(result);
				}
				
				else
				{
					return null;
				}
			}
		}
		
		public string PrecautionComment
		{
			get
			{
				// PtrToStringAnsi copies the native ANSI text into a new managed string and
				// returns null when the library returns a zero pointer.
				return System.Runtime.InteropServices.Marshal.PtrToStringAnsi(DrugInteractionClassSeverityCouple_getPrecautionComment(_pointer));
			}
		}
		
		public string RiskComment
		{
			get
			{
				return System.Runtime.InteropServices.Marshal.PtrToStringAnsi(DrugInteractionClassSeverityCouple_getRiskComment(_pointer));
			}
		}
		
		public InteractionSeverityType Severity
		{
			get
			{
				// The enum value comes back by value from the library, so no handle check or
				// release is involved.
				return DrugInteractionClassSeverityCouple_getSeverity(_pointer);
			}
		}
	}
}
