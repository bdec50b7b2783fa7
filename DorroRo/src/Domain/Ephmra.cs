/*
 * Wraps native Ephmra records and lists held by dorroro.dll. Each object carries an Int32 handle
 * in _pointer, and each property passes that handle to an exported function on every read instead
 * of caching the value. EphmraList hands the list base its three native exports and builds one
 * Ephmra per item handle through GetInstance. Both types free their native object through Dispose,
 * which also zeroes the handle, or through the finalizer.
 */
using DorroRo;
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Domain
{
	public  class Ephmra:  DalverexBean
	{
		internal Ephmra(Int32 pointer) : base(pointer) {}
		~Ephmra()
		{
			Ephmra_release(_pointer);
		}
		
		public  void Dispose()
		{
			// After release the handle is set to 0, so any property read after Dispose passes 0 to
			// the native getters.
			Ephmra_release(_pointer);
			_pointer = 0;
		}
		
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern IntPtr Ephmra_getCode(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 Ephmra_getId(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern IntPtr Ephmra_getName(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void Ephmra_release(Int32  list);
		
		public  String Code
		{
			get
			{
				// The native side returns a pointer to a null-terminated ANSI string; a zero
				// pointer yields null rather than an empty string.
				return Marshal.PtrToStringAnsi(Ephmra_getCode(_pointer));
			}
		}
		
		public  Int32 Id
		{
			get
			{
				return Ephmra_getId(_pointer);
			}
		}
		
		public  String Name
		{
			get
			{
				return Marshal.PtrToStringAnsi(Ephmra_getName(_pointer));
			}
		}
	}
	
	public  class EphmraList : AbstractDalverexList<Ephmra>
	{
		/// <summary>
		/// Item lookup, count and release are passed to the base as delegates bound to this type's
		/// own native exports.
		/// </summary>
		internal EphmraList(Int32 pointer) : base (pointer, new GetItemDelegate(EphmraList_getItem), new GetCountDelegate(EphmraList_getCount), new ReleaseDelegate(EphmraList_release))
			{}
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 EphmraList_getItem(Int32  list, Int32 index);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 EphmraList_getCount(Int32  list);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void EphmraList_release(Int32  list);
		
		/// <summary>
		/// Turns an item handle into a new Ephmra wrapper; two calls with the same handle give two
		/// separate wrappers over one native record.
		/// </summary>
		internal override Ephmra GetInstance(Int32 value)
		{
			return new Ephmra(value);
		}
		
		public  void Dispose()
		{
			EphmraList_release(_pointer);
			_pointer = 0;
		}
	}
}
