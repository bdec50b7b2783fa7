using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Alerte « mise en garde ». Des informations relatives au médicament peuvent être mises en garde à l'aide des alertes de ce type.
	/// </summary>
	public class Warning : DalverexBean
	{
		/// <summary>
		/// Id de la mise en garde.
		/// </summary>
		public int Id
		{
			// The value comes from the native object on every read and is not cached, so it
			// reflects the native state at the time of the call.
			get
			{
				return Warning_getId(_pointer);
			}
		}

		/// <summary>
		/// Nom de la mise en garde.
		/// </summary>
		public string Name
		{
			get
			{
				// The native string is copied into a managed string. The wrapper never frees the
				// returned pointer, so the library keeps ownership of that memory.
				return Marshal.PtrToStringAnsi(Warning_getName(_pointer));
			}
		}

		#region Attributs and methods provided by the API

		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		internal static extern int Warning_getId(
			int instance);
		
		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		internal static extern IntPtr Warning_getName(
			int instance);
		#endregion

		#region Special methods

		internal Warning(int pointer) : base(pointer)
		{
		}

		/// <summary>
		/// The finalizer releases the handle even after Dispose has set it to 0, so the native
		/// release is then called with 0.
		/// </summary>
		~Warning()
		{
			Warning_release(_pointer);
		}

		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		internal static extern void Warning_release(
			int list);

		/// <summary>
		/// Libère l'espace mémoire occupé par l'instance.
		/// </summary>
		public void Dispose()
		{
			// The handle is set to 0 after release so that later calls pass 0 rather than a handle
			// that has already been freed.
			Warning_release(_pointer);
			_pointer = 0;
		}
		#endregion
	}
}
