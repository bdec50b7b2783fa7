namespace DorroRo.Domain
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// Managed view of one native contraindication, identified by its id and name.
	/// </summary>
	public class ContraIndication : DalverexBean
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="DorroRo.Domain.ContraIndication"/> class.
		/// This constructor must not be call by the developer.
		/// </summary>
		/// <param name="pointer">A pointer.</param>
		internal ContraIndication(Int32 pointer) :
			base(pointer)
		{ }

		/// <summary>
		/// The finalizer runs even after Dispose, at which point it passes the zeroed handle.
		/// </summary>
		~ContraIndication()
		{
			ContraIndication_release(_pointer);
		}

		/// <summary>
		/// Releases now instead of waiting for finalization and clears the handle so it is not
		/// reused.
		/// </summary>
		public void Dispose()
		{
			ContraIndication_release(_pointer);
			_pointer = 0;
		}

		[DllImport("dorroro.dll", EntryPoint = "ContraIndication_getId")]
		internal static extern int ContraIndication_getId(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndication_getName")]
		internal static extern IntPtr ContraIndication_getName(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndication_release")]
		internal static extern void ContraIndication_release(int list);

		public Int32 Id
		{
			get
			{
				return ContraIndication_getId(_pointer);
			}
		}

		public String Name
		{
			get
			{
				// Converted from ANSI on each call, so repeated reads allocate new strings.
				return Marshal.PtrToStringAnsi(ContraIndication_getName(_pointer));
			}
		}
	}
}
