/*
 * Wraps native galenic form records from dorroro.dll, exposing id, parent id, name, short name and
 * a search flag. Each of these is read through an exported getter on every access. The parent id
 * refers to another form by its id. GalenicFormList adapts native lists of forms, such as those
 * returned by Galenic.GalenicForms and GalenicFormService, to the shared list base.
 */
using DorroRo;
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Domain
{
	public  class GalenicForm:  DalverexBean
	{
		internal GalenicForm(Int32 pointer) : base(pointer) {}
		~GalenicForm()
		{
			GalenicForm_release(_pointer);
		}
		
		public  void Dispose()
		{
			GalenicForm_release(_pointer);
			_pointer = 0;
		}
		
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 GalenicForm_getId(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern IntPtr GalenicForm_getName(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 GalenicForm_getParentId(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern IntPtr GalenicForm_getShortName(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern char GalenicForm_isSearch(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void GalenicForm_release(Int32  list);
		
		public  Int32 Id
		{
			get
			{
				return GalenicForm_getId(_pointer);
			}
		}
		
		public  String Name
		{
			get
			{
				return Marshal.PtrToStringAnsi(GalenicForm_getName(_pointer));
			}
		}
		
		public  Int32 ParentId
		{
			get
			{
				// This is the raw integer from the library; the wrapper does not resolve it to a
				// GalenicForm.
				return GalenicForm_getParentId(_pointer);
			}
		}
		
		public  String ShortName
		{
			get
			{
				// Like Name, this is decoded as ANSI and is null when the native pointer is zero.
				return Marshal.PtrToStringAnsi(GalenicForm_getShortName(_pointer));
			}
		}
		
		public  Boolean Search
		{
			get
			{
				// The native flag comes back as a char, and any nonzero value counts as true: 1
				// gives true and '\0' gives false.
				return GalenicForm_isSearch(_pointer) > '\0';
			}
		}
	}
	
	public  class GalenicFormList : AbstractDalverexList<GalenicForm>
	{
		internal GalenicFormList(Int32 pointer) : base (pointer, new GetItemDelegate(GalenicFormList_getItem), new GetCountDelegate(GalenicFormList_getCount), new ReleaseDelegate(GalenicFormList_release))
			{}
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 GalenicFormList_getItem(Int32  list, Int32 index);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 GalenicFormList_getCount(Int32  list);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void GalenicFormList_release(Int32  list);
		
		internal override GalenicForm GetInstance(Int32 value)
		{
			return new GalenicForm(value);
		}
		
		public  void Dispose()
		{
			GalenicFormList_release(_pointer);
			_pointer = 0;
		}
	}
}
