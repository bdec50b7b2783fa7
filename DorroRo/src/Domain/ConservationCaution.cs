/*
 * Wraps a native conservation-caution record held by dorroro.dll behind an integer handle. It
 * reads the id and precaution text through P/Invoke calls on each property access, and releases
 * the handle from Dispose or the finalizer.
 */
namespace DorroRo.Domain
{
	using System;
	using System.Runtime.InteropServices;

	public class ConservationCaution : DalverexBean
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="DorroRo.Domain.ConservationCaution"/> class.
		/// This constructor must not be call by the developer.
		/// </summary>
		/// <param name="pointer">A pointer.</param>
		internal ConservationCaution(Int32 pointer) :
			base(pointer)
		{ }

		~ConservationCaution()
		{
			// Releases the native record when the garbage collector finalizes the wrapper.
			ConservationCaution_release(_pointer);
		}

		public void Dispose()
		{
			ConservationCaution_release(_pointer);
			_pointer = 0;
		}

		[DllImport("dorroro.dll", EntryPoint = "ConservationCaution_getId")]
		internal static extern int ConservationCaution_getId(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ConservationCaution_getPrecaution")]
		internal static extern IntPtr ConservationCaution_getPrecaution(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ConservationCaution_release")]
		internal static extern void ConservationCaution_release(int list);

		public Int32 Id
		{
			get
			{
				return ConservationCaution_getId(_pointer);
			}
		}

		public String Precaution
		{
			get
			{
				// The native call returns a char pointer, and PtrToStringAnsi copies it into a new
				// managed string on every read; a zero pointer gives null.
				return Marshal.PtrToStringAnsi(ConservationCaution_getPrecaution(_pointer));
			}
		}
	}
}
