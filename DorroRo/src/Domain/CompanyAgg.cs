/*
 * Wraps a native aggregate of company data from dorroro.dll, along with a list type over such
 * aggregates. Its only exposed member is a list of company/type couples. Every read passes the
 * stored handle to a native function, and the list wrapper registers the native item, count and
 * release functions with its base.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class CompanyAgg : DalverexBean
	{
		// ******************** CompanyAgg ********************
		[DllImport("dorroro.dll")]
		internal static extern int CompanyAgg_getCompanyTypes(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void CompanyAgg_release(int list);
		internal CompanyAgg(int pointer) : base(pointer) {}
		~CompanyAgg()
		{
			CompanyAgg_release(_pointer);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			CompanyAgg_release(_pointer);
			_pointer = 0;
		}
		public CompanyCompanyTypeCoupleList CompanyTypes
		{
			get {
				// The returned native list handle is wrapped without a zero check. Each read
				// creates a separate CompanyCompanyTypeCoupleList over whatever handle native code
				// returns.
				return new CompanyCompanyTypeCoupleList(CompanyAgg_getCompanyTypes(_pointer));
			}
		}
	}
	public class CompanyAggList : AbstractDalverexList<CompanyAgg>
	{
		// ******************** CompanyAggList ********************
		[DllImport("dorroro.dll")]
		internal static extern int CompanyAggList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int CompanyAggList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void CompanyAggList_release(int list);
		internal CompanyAggList(int pointer) : base(pointer,
			new GetItemDelegate(CompanyAggList_getItem),
			new GetCountDelegate(CompanyAggList_getCount),
			new ReleaseDelegate(CompanyAggList_release)
		) {}
		/// <summary>
		/// Turns an item handle into a CompanyAgg, with no zero check.
		/// </summary>
		internal override CompanyAgg GetInstance(int value)
		{
			return new CompanyAgg(value);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			CompanyAggList_release(_pointer);
			_pointer = 0;
		}
	}
}
