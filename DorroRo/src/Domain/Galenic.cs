/*
 * Wraps the native galenic object from dorroro.dll, which has no scalar fields of its own but
 * exposes two child collections: its galenic forms and its routes. Each property asks the library
 * for a list handle and wraps it in a new GalenicFormList or RouteList on every read. GalenicList
 * adapts a native list of such objects to the shared list base.
 */
using DorroRo;
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Domain
{
	public  class Galenic:  DalverexBean
	{
		internal Galenic(Int32 pointer) : base(pointer) {}
		~Galenic()
		{
			Galenic_release(_pointer);
		}
		
		public  void Dispose()
		{
			Galenic_release(_pointer);
			_pointer = 0;
		}
		
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 Galenic_getGalenicForms(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 Galenic_getRoutes(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void Galenic_release(Int32  list);
		
		public  GalenicFormList GalenicForms
		{
			get
			{
				// The returned handle is wrapped without a zero check, so this property never
				// yields null, unlike the service methods. Each read builds a fresh list wrapper.
				return new GalenicFormList(Galenic_getGalenicForms(_pointer));
			}
		}
		
		public  RouteList Routes
		{
			get
			{
				// Same pattern as GalenicForms: there is no zero check, and a new RouteList is
				// created per read.
				return new RouteList(Galenic_getRoutes(_pointer));
			}
		}
	}
	
	public  class GalenicList : AbstractDalverexList<Galenic>
	{
		internal GalenicList(Int32 pointer) : base (pointer, new GetItemDelegate(GalenicList_getItem), new GetCountDelegate(GalenicList_getCount), new ReleaseDelegate(GalenicList_release))
			{}
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 GalenicList_getItem(Int32  list, Int32 index);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 GalenicList_getCount(Int32  list);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void GalenicList_release(Int32  list);
		
		internal override Galenic GetInstance(Int32 value)
		{
			return new Galenic(value);
		}
		
		public  void Dispose()
		{
			GalenicList_release(_pointer);
			_pointer = 0;
		}
	}
}
