/*
 * Wraps a native pairing of a company with a company type, and lists of such pairs, from
 * dorroro.dll. Company resolves to a Company wrapper, with a zero handle meaning none. CompanyType
 * comes back as a value straight from native code. The list type here is what
 * CompanyAgg.CompanyTypes and CompanyService's pack and package lookups return.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class CompanyCompanyTypeCouple : DalverexBean
	{
		// ******************** CompanyCompanyTypeCouple ********************
		[DllImport("dorroro.dll")]
		internal static extern int CompanyCompanyTypeCouple_getCompany(int instance);
		[DllImport("dorroro.dll")]
		internal static extern CompanyType CompanyCompanyTypeCouple_getCompanyType(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void CompanyCompanyTypeCouple_release(int list);
		internal CompanyCompanyTypeCouple(int pointer) : base(pointer) {}
		~CompanyCompanyTypeCouple()
		{
			CompanyCompanyTypeCouple_release(_pointer);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			CompanyCompanyTypeCouple_release(_pointer);
			_pointer = 0;
		}
		public Company Company
		{
			get {
				// Zero maps to null, and any other value becomes a new Company over that handle;
				// for example, 12 gives a Company built on handle 12.
				int res = CompanyCompanyTypeCouple_getCompany(_pointer);
				if (res != 0)
					return new Company(res);
				return null;
			}
		}
		public CompanyType CompanyType
		{
			get {
				// This is returned by value from the native call, so unlike Company there is no
				// null case.
				return CompanyCompanyTypeCouple_getCompanyType(_pointer);
			}
		}
	}
	public class CompanyCompanyTypeCoupleList : AbstractDalverexList<CompanyCompanyTypeCouple>
	{
		// ******************** CompanyCompanyTypeCoupleList ********************
		[DllImport("dorroro.dll")]
		internal static extern int CompanyCompanyTypeCoupleList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int CompanyCompanyTypeCoupleList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void CompanyCompanyTypeCoupleList_release(int list);
		internal CompanyCompanyTypeCoupleList(int pointer) : base(pointer,
			new GetItemDelegate(CompanyCompanyTypeCoupleList_getItem),
			new GetCountDelegate(CompanyCompanyTypeCoupleList_getCount),
			new ReleaseDelegate(CompanyCompanyTypeCoupleList_release)
		) {}
		/// <summary>
		/// Each item handle is wrapped as a new couple object, with no zero check.
		/// </summary>
		internal override CompanyCompanyTypeCouple GetInstance(int value)
		{
			return new CompanyCompanyTypeCouple(value);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			CompanyCompanyTypeCoupleList_release(_pointer);
			_pointer = 0;
		}
	}
}
