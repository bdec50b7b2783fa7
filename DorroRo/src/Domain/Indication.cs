/*
 * Wraps two kinds of native records from dorroro.dll, indications and indication groups, which
 * share the same shape: an integer id and an ANSI name. Each value is fetched by handle on every
 * property read. Each record type has a matching list class that supplies its own item, count and
 * release exports to the shared list base and turns item handles into wrappers. Every object frees
 * its native counterpart either in Dispose, which then zeroes the handle, or in its finalizer.
 */
using DorroRo;
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Domain
{
	public  class Indication:  DalverexBean
	{
		/// <summary>
		/// The constructor is internal, so only code in this assembly, such as
		/// IndicationList.GetInstance, can wrap a handle.
		/// </summary>
		internal Indication(Int32 pointer) : base(pointer) {}
		~Indication()
		{
			Indication_release(_pointer);
		}
		
		public  void Dispose()
		{
			Indication_release(_pointer);
			_pointer = 0;
		}
		
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 Indication_getId(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern IntPtr Indication_getName(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void Indication_release(Int32  list);
		
		public  Int32 Id
		{
			get
			{
				return Indication_getId(_pointer);
			}
		}
		
		public  String Name
		{
			get
			{
				// A zero string pointer from the library comes back as null rather than an empty
				// string.
				return Marshal.PtrToStringAnsi(Indication_getName(_pointer));
			}
		}
	}
	
	public  class IndicationList : AbstractDalverexList<Indication>
	{
		internal IndicationList(Int32 pointer) : base (pointer, new GetItemDelegate(IndicationList_getItem), new GetCountDelegate(IndicationList_getCount), new ReleaseDelegate(IndicationList_release))
			{}
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 IndicationList_getItem(Int32  list, Int32 index);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 IndicationList_getCount(Int32  list);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void IndicationList_release(Int32  list);
		
		internal override Indication GetInstance(Int32 value)
		{
			return new Indication(value);
		}
		
		public  void Dispose()
		{
			IndicationList_release(_pointer);
			_pointer = 0;
		}
	}
	
	/// <summary>
	/// Has the same layout as Indication but is backed by the separate IndicationGroup_ exports; a
	/// handle is only passed to the exports of the class that wraps it.
	/// </summary>
	public  class IndicationGroup:  DalverexBean
	{
		internal IndicationGroup(Int32 pointer) : base(pointer) {}
		~IndicationGroup()
		{
			IndicationGroup_release(_pointer);
		}
		
		public  void Dispose()
		{
			IndicationGroup_release(_pointer);
			_pointer = 0;
		}
		
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 IndicationGroup_getId(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern IntPtr IndicationGroup_getName(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void IndicationGroup_release(Int32  list);
		
		public  Int32 Id
		{
			get
			{
				return IndicationGroup_getId(_pointer);
			}
		}
		
		public  String Name
		{
			get
			{
				return Marshal.PtrToStringAnsi(IndicationGroup_getName(_pointer));
			}
		}
	}
	
	public  class IndicationGroupList : AbstractDalverexList<IndicationGroup>
	{
		/// <summary>
		/// Hands the base delegates bound to the IndicationGroupList_ exports, not the
		/// IndicationList ones.
		/// </summary>
		internal IndicationGroupList(Int32 pointer) : base (pointer, new GetItemDelegate(IndicationGroupList_getItem), new GetCountDelegate(IndicationGroupList_getCount), new ReleaseDelegate(IndicationGroupList_release))
			{}
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 IndicationGroupList_getItem(Int32  list, Int32 index);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 IndicationGroupList_getCount(Int32  list);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void IndicationGroupList_release(Int32  list);
		
		internal override IndicationGroup GetInstance(Int32 value)
		{
			return new IndicationGroup(value);
		}
		
		public  void Dispose()
		{
			// Releases the whole native list and zeroes its handle; item wrappers already created
			// keep their own handles.
			IndicationGroupList_release(_pointer);
			_pointer = 0;
		}
	}
}
