/*
 * Wraps native generic group records from dorroro.dll with an id, a name and an active/excipient
 * homogeneity value. Each value is fetched from an exported getter on every read. GenericGroupList
 * adapts a native list of groups to the shared list base and creates one GenericGroup per item
 * handle. Both classes release their native object through Dispose, which also clears the handle,
 * or through the finalizer.
 */
using DorroRo;
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Domain
{
	public  class GenericGroup:  DalverexBean
	{
		internal GenericGroup(Int32 pointer) : base(pointer) {}
		~GenericGroup()
		{
			GenericGroup_release(_pointer);
		}
		
		public  void Dispose()
		{
			GenericGroup_release(_pointer);
			_pointer = 0;
		}
		
		
		/// <summary>
		/// The native return value is marshalled straight into the ActiveExcipientHomogeneity type,
		/// so that type's layout has to match what the library returns.
		/// </summary>
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern ActiveExcipientHomogeneity GenericGroup_getActiveExcipientHomogeneity(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 GenericGroup_getId(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern IntPtr GenericGroup_getName(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void GenericGroup_release(Int32  list);
		
		public  ActiveExcipientHomogeneity ActiveExcipientHomogeneity
		{
			get
			{
				// No conversion happens here; the value arrives already typed from the import.
				return GenericGroup_getActiveExcipientHomogeneity(_pointer);
			}
		}
		
		public  Int32 Id
		{
			get
			{
				return GenericGroup_getId(_pointer);
			}
		}
		
		public  String Name
		{
			get
			{
				return Marshal.PtrToStringAnsi(GenericGroup_getName(_pointer));
			}
		}
	}
	
	public  class GenericGroupList : AbstractDalverexList<GenericGroup>
	{
		internal GenericGroupList(Int32 pointer) : base (pointer, new GetItemDelegate(GenericGroupList_getItem), new GetCountDelegate(GenericGroupList_getCount), new ReleaseDelegate(GenericGroupList_release))
			{}
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 GenericGroupList_getItem(Int32  list, Int32 index);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 GenericGroupList_getCount(Int32  list);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void GenericGroupList_release(Int32  list);
		
		internal override GenericGroup GetInstance(Int32 value)
		{
			// Each item handle becomes a new GenericGroup that reads its fields from the library
			// on demand.
			return new GenericGroup(value);
		}
		
		public  void Dispose()
		{
			GenericGroupList_release(_pointer);
			_pointer = 0;
		}
	}
}
