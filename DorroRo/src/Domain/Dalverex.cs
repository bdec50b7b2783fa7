/*
 * Wraps one native dorroro.dll object, held as an integer handle, and reads its code, id and name
 * through P/Invoke on every property access, with nothing cached.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain
{
	public class Dalverex : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Dalverex_getCode(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int Dalverex_getId(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Dalverex_getName(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void Dalverex_release(int list);

		internal Dalverex(int pointer) : base(pointer)
		{
		}

		~Dalverex()
		{
			Dalverex_release(_pointer);
		}

		public void Dispose()
		{
			Dalverex_release(_pointer);
			_pointer = 0;
		}

		public string Code
		{
			get
			{ 
				// The native call returns a pointer to an ANSI string, which PtrToStringAnsi
				// copies into a new managed string; a zero pointer gives null.
				return Marshal.PtrToStringAnsi(Dalverex_getCode(_pointer));
			}
		}

		public int Id
		{
			get
			{ 
				return Dalverex_getId(_pointer);
			}
		}

		public string Name
		{
			get
			{ 
				return Marshal.PtrToStringAnsi(Dalverex_getName(_pointer));
			}
		}

	}

}
