/*
 * Turns managed queries about common name groups into calls on dorroro.dll and wraps the native
 * handles they return. GetInstance must run first to store the session handle that every query
 * passes as its first argument. Sequence arguments are copied into arrays and sent along with
 * their lengths, and strings go out as ANSI. Each query maps a zero result to null and wraps any
 * other handle in the matching domain or list type. For example, a nonzero result from SearchById
 * becomes a CommonNameGroup.
 */
using DorroRo.Domain;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace DorroRo.Services
{
	/// <summary>
	/// The vapi field holds the session handle. It stays 0 until GetInstance sets it, and every
	/// native call below sends it first.
	/// </summary>
	public class CommonNameGroupService : AbstractDalverexService<CommonNameGroupService>
	{
		// ******************** CommonNameGroupService ********************
		private int vapi;
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_getAllCommonNameGroupFulls(int vapi, [MarshalAs(UnmanagedType.LPStr)]string name, Aggregate[] aggregates, int naggregates, int pageSize, int pageNumber);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_getCommonNameGroupFullByIds(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, Aggregate[] aggregates, int naggregates);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_getGalenicForm(int vapi, int commonNameGroupId);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_getRoute(int vapi, int commonNameGroupId);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_searchByActivePrincipleIds(int vapi, int[] moleculeIds, int nmoleculeIds);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_searchByAtcId(int vapi, int atcId);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_searchByAtcIds(int vapi, int[] atcIds, int natcIds);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_searchById(int vapi, int commonNameGroupId);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_searchByIds(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)]string name);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_searchByPackId(int vapi, int packId);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_searchByProductId(int vapi, int productId);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_searchByUcdId(int vapi, int ucdId);
		[DllImport("dorroro.dll")]
		private static extern int CommonNameGroupService_searchCommonNameGroupIndicatorsByCommonNameGroupIds(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds);
		/// <summary>
		/// Stores the handle and returns this same object rather than a new one. Calling
		/// GetInstance again therefore replaces the handle for every caller that holds this
		/// instance.
		/// </summary>
		internal override CommonNameGroupService GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}
		public PagedResultCommonNameGroupFull GetAllCommonNameGroupFulls(string name, IEnumerable<Aggregate> aggregates, int pageSize, int pageNumber)
		{
			// CommonNameGroupService_getAllCommonNameGroupFulls
			int res;
			// Enumerates the aggregates once into an array, because the native call takes an array
			// plus a count. A null sequence throws from the List constructor, and an empty one
			// sends a zero-length array with a count of 0.
			Aggregate[] __aggregates = (new List<Aggregate>(aggregates)).ToArray();
			// The paging arguments go in page size, then page number order. This is the reverse of
			// CompanyService.GetAllCompanies.
			res = CommonNameGroupService_getAllCommonNameGroupFulls(vapi, name, __aggregates, (int)__aggregates.Length, pageSize, pageNumber);
			// A result of 0 means there is no result page, and it maps to null.
			if (res != 0)
				return new PagedResultCommonNameGroupFull(res);
			return null;
		}
		public CommonNameGroupFullList GetCommonNameGroupFullByIds(IEnumerable<int> commonNameGroupIds, IEnumerable<Aggregate> aggregates)
		{
			// CommonNameGroupService_getCommonNameGroupFullByIds
			int res;
			// The ids and the aggregates are copied separately, and each length goes next to its
			// own array. For example, ids {3, 8} with no aggregates send counts 2 and 0.
			int[] __commonNameGroupIds = (new List<int>(commonNameGroupIds)).ToArray();
			Aggregate[] __aggregates = (new List<Aggregate>(aggregates)).ToArray();
			res = CommonNameGroupService_getCommonNameGroupFullByIds(vapi, __commonNameGroupIds, (int)__commonNameGroupIds.Length, __aggregates, (int)__aggregates.Length);
			if (res != 0)
				return new CommonNameGroupFullList(res);
			return null;
		}
		public GalenicForm GetGalenicForm(int commonNameGroupId)
		{
			// CommonNameGroupService_getGalenicForm
			int res;
			res = CommonNameGroupService_getGalenicForm(vapi, commonNameGroupId);
			if (res != 0)
				return new GalenicForm(res);
			return null;
		}
		public RouteList GetRoute(int commonNameGroupId)
		{
			// CommonNameGroupService_getRoute
			int res;
			// This lookup takes a single group id but returns a RouteList rather than a single
			// route.
			res = CommonNameGroupService_getRoute(vapi, commonNameGroupId);
			if (res != 0)
				return new RouteList(res);
			return null;
		}
		public CommonNameGroupList SearchByActivePrincipleIds(IEnumerable<int> moleculeIds)
		{
			// CommonNameGroupService_searchByActivePrincipleIds
			int res;
			// The counts are taken from the copied arrays, so they always match the data sent. An
			// empty sequence sends a count of 0.
			int[] __moleculeIds = (new List<int>(moleculeIds)).ToArray();
			res = CommonNameGroupService_searchByActivePrincipleIds(vapi, __moleculeIds, (int)__moleculeIds.Length);
			if (res != 0)
				return new CommonNameGroupList(res);
			return null;
		}
		public CommonNameGroupList SearchByAtcId(int atcId)
		{
			// CommonNameGroupService_searchByAtcId
			int res;
			res = CommonNameGroupService_searchByAtcId(vapi, atcId);
			if (res != 0)
				return new CommonNameGroupList(res);
			return null;
		}
		public CommonNameGroupList SearchByAtcIds(IEnumerable<int> atcIds)
		{
			// CommonNameGroupService_searchByAtcIds
			int res;
			int[] __atcIds = (new List<int>(atcIds)).ToArray();
			res = CommonNameGroupService_searchByAtcIds(vapi, __atcIds, (int)__atcIds.Length);
			if (res != 0)
				return new CommonNameGroupList(res);
			return null;
		}
		public CommonNameGroup SearchById(int commonNameGroupId)
		{
			// CommonNameGroupService_searchById
			int res;
			// Single-id lookups return one CommonNameGroup wrapper, while SearchByIds below
			// returns a list.
			res = CommonNameGroupService_searchById(vapi, commonNameGroupId);
			if (res != 0)
				return new CommonNameGroup(res);
			return null;
		}
		public CommonNameGroupList SearchByIds(IEnumerable<int> commonNameGroupIds)
		{
			// CommonNameGroupService_searchByIds
			int res;
			int[] __commonNameGroupIds = (new List<int>(commonNameGroupIds)).ToArray();
			res = CommonNameGroupService_searchByIds(vapi, __commonNameGroupIds, (int)__commonNameGroupIds.Length);
			if (res != 0)
				return new CommonNameGroupList(res);
			return null;
		}
		public CommonNameGroupList SearchByName(string name)
		{
			// CommonNameGroupService_searchByName
			int res;
			// The name is marshalled as a null-terminated ANSI string. A null name goes out as a
			// null pointer.
			res = CommonNameGroupService_searchByName(vapi, name);
			if (res != 0)
				return new CommonNameGroupList(res);
			return null;
		}
		public CommonNameGroup SearchByPackId(int packId)
		{
			// CommonNameGroupService_searchByPackId
			int res;
			// The pack and product lookups each return a single group, while the UCD lookup below
			// returns a list.
			res = CommonNameGroupService_searchByPackId(vapi, packId);
			if (res != 0)
				return new CommonNameGroup(res);
			return null;
		}
		public CommonNameGroup SearchByProductId(int productId)
		{
			// CommonNameGroupService_searchByProductId
			int res;
			res = CommonNameGroupService_searchByProductId(vapi, productId);
			if (res != 0)
				return new CommonNameGroup(res);
			return null;
		}
		public CommonNameGroupList SearchByUcdId(int ucdId)
		{
			// CommonNameGroupService_searchByUcdId
			int res;
			res = CommonNameGroupService_searchByUcdId(vapi, ucdId);
			if (res != 0)
				return new CommonNameGroupList(res);
			return null;
		}
		public CommonNameGroupIndicatorsList SearchCommonNameGroupIndicatorsByCommonNameGroupIds(IEnumerable<int> commonNameGroupIds)
		{
			// CommonNameGroupService_searchCommonNameGroupIndicatorsByCommonNameGroupIds
			int res;
			// Follows the same copy-then-count pattern, but the result is an indicators list, not
			// a group list.
			int[] __commonNameGroupIds = (new List<int>(commonNameGroupIds)).ToArray();
			res = CommonNameGroupService_searchCommonNameGroupIndicatorsByCommonNameGroupIds(vapi, __commonNameGroupIds, (int)__commonNameGroupIds.Length);
			if (res != 0)
				return new CommonNameGroupIndicatorsList(res);
			return null;
		}
	}
}
