/*
 * Exposes native company records, and lists of them, from dorroro.dll through wrappers that hold a
 * handle. The two text fields come back as native pointers and are read into managed strings with
 * Marshal.PtrToStringAnsi, while the id is returned unchanged. The list wrapper gives its base the
 * native item, count and release calls and builds a Company for each item handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class Company : DalverexBean
	{
		// ******************** Company ********************
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Company_getAddress(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int Company_getId(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Company_getName(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void Company_release(int list);
		internal Company(int pointer) : base(pointer) {}
		~Company()
		{
			Company_release(_pointer);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			Company_release(_pointer);
			_pointer = 0;
		}
		public string Address
		{
			get {
				// PtrToStringAnsi copies the null-terminated ANSI text into a new managed string
				// on every read. It returns null when native code hands back a zero pointer.
				return Marshal.PtrToStringAnsi(Company_getAddress(_pointer));
			}
		}
		public int Id
		{
			get {
				return Company_getId(_pointer);
			}
		}
		public string Name
		{
			get {
				// The name is read the same way as Address, so a zero pointer gives null rather
				// than an empty string.
				return Marshal.PtrToStringAnsi(Company_getName(_pointer));
			}
		}
	}
	public class CompanyList : AbstractDalverexList<Company>
	{
		// ******************** CompanyList ********************
		[DllImport("dorroro.dll")]
		internal static extern int CompanyList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int CompanyList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void CompanyList_release(int list);
		internal CompanyList(int pointer) : base(pointer,
			new GetItemDelegate(CompanyList_getItem),
			new GetCountDelegate(CompanyList_getCount),
			new ReleaseDelegate(CompanyList_release)
		) {}
		/// <summary>
		/// Each raw item handle becomes a new Company, with no zero check.
		/// </summary>
		internal override Company GetInstance(int value)
		{
			return new Company(value);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			CompanyList_release(_pointer);
			_pointer = 0;
		}
	}
}
