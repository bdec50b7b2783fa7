/*
 * Forwards company queries to dorroro.dll using a session handle that GetInstance stores, so
 * GetInstance must be called before any search. Each method passes that handle with its own
 * arguments. A nonzero result is wrapped as a paged result, a single Company, a CompanyList or a
 * list of company/type couples, and a zero result returns null. String arguments go out as ANSI
 * text.
 */
using DorroRo.Domain;
using System.Runtime.InteropServices;

namespace DorroRo.Services
{
	/// <summary>
	/// The vapi field holds the session handle. It stays 0 until GetInstance sets it, and every
	/// native call sends it first.
	/// </summary>
	public class CompanyService : AbstractDalverexService<CompanyService>
	{
		// ******************** CompanyService ********************
		private int vapi;
		[DllImport("dorroro.dll")]
		private static extern int CompanyService_getAllCompanies(int vapi, int pageNumber, int pageSize);
		[DllImport("dorroro.dll")]
		private static extern int CompanyService_searchById(int vapi, int companyId);
		[DllImport("dorroro.dll")]
		private static extern int CompanyService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)]string name);
		[DllImport("dorroro.dll")]
		private static extern int CompanyService_searchByPackId(int vapi, int packId);
		[DllImport("dorroro.dll")]
		private static extern int CompanyService_searchByPackageId(int vapi, int packageId);
		[DllImport("dorroro.dll")]
		private static extern int CompanyService_searchByProductId(int vapi, int productId);
		/// <summary>
		/// Returns this object rather than a new one, so a second call overwrites the handle used
		/// by every caller that holds it.
		/// </summary>
		internal override CompanyService GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}
		public PagedResultCompany GetAllCompanies(int pageNumber, int pageSize)
		{
			// CompanyService_getAllCompanies
			int res;
			// Page number comes before page size here. This matches the native signature but is
			// the reverse of CommonNameGroupService.GetAllCommonNameGroupFulls, so swapping them
			// silently asks for a different page.
			res = CompanyService_getAllCompanies(vapi, pageNumber, pageSize);
			if (res != 0)
				return new PagedResultCompany(res);
			return null;
		}
		public Company SearchById(int companyId)
		{
			// CompanyService_searchById
			int res;
			res = CompanyService_searchById(vapi, companyId);
			if (res != 0)
				return new Company(res);
			return null;
		}
		public CompanyList SearchByName(string name)
		{
			// CompanyService_searchByName
			int res;
			// The name is sent as ANSI text. A zero result gives null rather than an empty
			// CompanyList.
			res = CompanyService_searchByName(vapi, name);
			if (res != 0)
				return new CompanyList(res);
			return null;
		}
		public CompanyCompanyTypeCoupleList SearchByPackId(int packId)
		{
			// CompanyService_searchByPackId
			int res;
			// The pack and package lookups both return company/type couples, while the id and
			// product lookups return a single Company.
			res = CompanyService_searchByPackId(vapi, packId);
			if (res != 0)
				return new CompanyCompanyTypeCoupleList(res);
			return null;
		}
		public CompanyCompanyTypeCoupleList SearchByPackageId(int packageId)
		{
			// CompanyService_searchByPackageId
			int res;
			res = CompanyService_searchByPackageId(vapi, packageId);
			if (res != 0)
				return new CompanyCompanyTypeCoupleList(res);
			return null;
		}
		public Company SearchByProductId(int productId)
		{
			// CompanyService_searchByProductId
			int res;
			res = CompanyService_searchByProductId(vapi, productId);
			if (res != 0)
				return new Company(res);
			return null;
		}
	}
}
