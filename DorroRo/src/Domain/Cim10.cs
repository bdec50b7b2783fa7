/*
 * Wraps a native Cim10 record handle as a managed object. Each property calls one dorroro.dll
 * getter with _pointer on every read, so nothing is cached on the managed side.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain {

	public class Cim10 : DalverexBean {

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Cim10_getCode(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int Cim10_getId(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Cim10_getName(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int Cim10_getParentId(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void Cim10_release(int list);

		internal Cim10(int pointer) : base(pointer)
		{
		}

		/// <summary>
		/// The finalizer passes _pointer to the native release call when the object is collected.
		/// </summary>
		~Cim10()
		{
			Cim10_release(_pointer);
		}

		public void Dispose()
		{
			Cim10_release(_pointer);
			// Zeroing the handle after release means any later getter call receives 0 instead of
			// the released handle.
			_pointer = 0;
		}

		public string Code {
			get { 
				// PtrToStringAnsi copies the native ANSI text into a new managed string and
				// returns null for a null pointer.
				return Marshal.PtrToStringAnsi(Cim10_getCode(_pointer));
			}
		}

		public int Id {
			get { 
				return Cim10_getId(_pointer);
			}
		}

		public string Name {
			get { 
				return Marshal.PtrToStringAnsi(Cim10_getName(_pointer));
			}
		}

		public int ParentId {
			get { 
				return Cim10_getParentId(_pointer);
			}
		}

	}
}
