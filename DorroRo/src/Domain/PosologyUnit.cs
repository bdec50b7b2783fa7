/*
 * Wraps a native unit record from dorroro.dll behind an int handle, and Id and Name call into the
 * library on every read. Dispose frees the handle and zeroes it; otherwise the finalizer frees it.
 */
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Domain
{
	public class PosologyUnit : DalverexBean
	{

		[DllImport("dorroro.dll", EntryPoint="PosologyUnit_getId")]
		internal static extern int PosologyUnit_getId(int instance);

		[DllImport("dorroro.dll", EntryPoint="PosologyUnit_getName")]
		internal static extern IntPtr PosologyUnit_getName(int instance);

		[DllImport("dorroro.dll", EntryPoint="PosologyUnit_release")]
		internal static extern void PosologyUnit_release(int list);

		internal PosologyUnit(int pointer) : base(pointer)
        {
		}

		~PosologyUnit()
		{
			PosologyUnit_release(_pointer);
		}

		public void Dispose()
		{
			PosologyUnit_release(_pointer);
			_pointer = 0;
		}

		public int Id
		{
			get
			{
				return PosologyUnit_getId(this._pointer);
			}
		}

		public string Name
		{
			get
			{
				// Copies the native ANSI text into a managed string, and a zero pointer yields
				// null.
				return Marshal.PtrToStringAnsi(PosologyUnit_getName(this._pointer));
			}
		}

	}
}
