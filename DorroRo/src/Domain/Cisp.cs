/*
 * Wraps a native Cisp record handle as a managed object. Code, Id and Name each call a dorroro.dll
 * getter with _pointer on every read.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain {

	public class Cisp : DalverexBean {

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Cisp_getCode(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int Cisp_getId(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Cisp_getName(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void Cisp_release(int list);

		internal Cisp(int pointer) : base(pointer)
		{
		}

		/// <summary>
		/// The finalizer passes _pointer to the native release call when the object is collected.
		/// </summary>
		~Cisp()
		{
			Cisp_release(_pointer);
		}

		public void Dispose()
		{
			Cisp_release(_pointer);
			_pointer = 0;
		}

		public string Code {
			get { 
				// The native ANSI string is copied into a new managed string, and a null pointer
				// gives null.
				return Marshal.PtrToStringAnsi(Cisp_getCode(_pointer));
			}
		}

		public int Id {
			get { 
				return Cisp_getId(_pointer);
			}
		}

		public string Name {
			get { 
				return Marshal.PtrToStringAnsi(Cisp_getName(_pointer));
			}
		}

	}
}
