/*
 * Wraps a native precaution record from dorroro.dll behind an int handle, and Id and Name query
 * the library on every read. Dispose releases and zeroes the handle, and the finalizer releases
 * whatever handle remains.
 */
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Domain
{
	public class Precaution : DalverexBean
	{

		[DllImport("dorroro.dll", EntryPoint="Precaution_getId")]
		internal static extern int Precaution_getId(int instance);

		[DllImport("dorroro.dll", EntryPoint="Precaution_getName")]
		internal static extern IntPtr Precaution_getName(int instance);

		[DllImport("dorroro.dll", EntryPoint="Precaution_release")]
		internal static extern void Precaution_release(int list);

		internal Precaution(int pointer) : base(pointer)
        {
		}

		~Precaution()
		{
			Precaution_release(_pointer);
		}

		public void Dispose()
		{
			Precaution_release(_pointer);
			_pointer = 0;
		}

		public int Id
		{
			get
			{
				return Precaution_getId(this._pointer);
			}
		}

		public string Name
		{
			get
			{
				// A zero pointer from the library gives a null Name.
				return Marshal.PtrToStringAnsi(Precaution_getName(this._pointer));
			}
		}

	}
}
