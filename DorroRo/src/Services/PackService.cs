/*
 * Exposes pack searches backed by dorroro.dll, each passing the vapi handle that GetInstance
 * stores. Public methods mostly follow one path: copy any IEnumerable arguments into arrays, call
 * the matching native function with each array and its length, then wrap a non-zero returned
 * handle in a domain object or return null for 0. The two RefundRate methods instead get an enum
 * value back by value and return it unchanged, with no null case. GetInstance returns this same
 * object, so it must run before any search.
 */
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    public class PackService : AbstractDalverexService<PackService>
    {
        /// <summary>
        /// Native handle passed as the first argument of every native call; it stays 0 until
        /// GetInstance sets it.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Stores the handle on this object and returns it. Calling it again replaces the handle
        /// for all later searches on this instance.
        /// </summary>
        internal override PackService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// The filter and enum arrays are marshalled by value. Each array travels with an explicit
        /// count, because native code receives only a pointer to its first element.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PackService_getAllPackages(int vapi, DorroRo.Domain.PackApiFilter packApiFilter, DorroRo.Domain.ProductType[] types, int ntypes, DorroRo.Domain.MarketStatus[] marketStatuses, int nmarketStatuses, int pageNumber, int pageSize);

        public DorroRo.Domain.PagedResultPack GetAllPackages(DorroRo.Domain.PackApiFilter packApiFilter, IEnumerable<DorroRo.Domain.ProductType> types, IEnumerable<DorroRo.Domain.MarketStatus> marketStatuses, int pageNumber, int pageSize)
        {
            // new List<T>(types).ToArray() enumerates the sequence once. A null sequence throws
            // ArgumentNullException here, before any native call; an empty one gives a length-0
            // array.
            DorroRo.Domain.ProductType[] __types = new List<DorroRo.Domain.ProductType>(types).ToArray();
            DorroRo.Domain.MarketStatus[] __marketStatuses = new List<DorroRo.Domain.MarketStatus>(marketStatuses).ToArray();
            // Example: two types and one market status send ntypes 2 and nmarketStatuses 1.
            // pageNumber and pageSize pass through with no range check here.
            int __ptr = PackService_getAllPackages(vapi, packApiFilter, __types, __types.Length, __marketStatuses, __marketStatuses.Length, pageNumber, pageSize);
            return __ptr == 0 ? null : new DorroRo.Domain.PagedResultPack(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern DorroRo.Domain.RefundRate PackService_getRefundingRate(int vapi, int packId, int indicationId);

        public DorroRo.Domain.RefundRate GetRefundingRate(int packId, int indicationId)
        {
            // RefundRate comes back as an enum value, so there is no handle to wrap and no null
            // result; __ptr holds that value.
            DorroRo.Domain.RefundRate __ptr = PackService_getRefundingRate(vapi, packId, indicationId);
            return __ptr;
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_getReimbursementSchedule(int vapi, int[] packIds, int npackIds, DorroRo.Domain.ReimbursementScheduleFilter reimbursementScheduleFilter);

        public DorroRo.Domain.PackageReimbursementCoupleList GetReimbursementSchedule(IEnumerable<int> packIds, DorroRo.Domain.ReimbursementScheduleFilter reimbursementScheduleFilter)
        {
            // The ids are copied into an int array and sent with their count, followed by the
            // filter value.
            int[] __packIds = new List<int>(packIds).ToArray();
            int __ptr = PackService_getReimbursementSchedule(vapi, __packIds, __packIds.Length, reimbursementScheduleFilter);
            return __ptr == 0 ? null : new DorroRo.Domain.PackageReimbursementCoupleList(__ptr);
        }

        /// <summary>
        /// LPStr marshals the string as a null-terminated ANSI copy that lasts for the call.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByCip(int vapi, [MarshalAs(UnmanagedType.LPStr)] string cip);

        public DorroRo.Domain.Pack SearchByCip(string cip)
        {
            int __ptr = PackService_searchByCip(vapi, cip);
            // A zero handle means no pack was found for this code, so the result is null.
            return __ptr == 0 ? null : new DorroRo.Domain.Pack(__ptr);
        }

        /// <summary>
        /// Each array element is marshalled as its own ANSI string pointer; ncips tells native code
        /// how many pointers follow.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByCodes(int vapi, [MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.LPStr)] string[] cips, int ncips);

        public DorroRo.Domain.PackList SearchByCodes(IEnumerable<string> cips)
        {
            // Codes are copied once into an array. Duplicates and order are kept as given.
            string[] __cips = new List<string>(cips).ToArray();
            int __ptr = PackService_searchByCodes(vapi, __cips, __cips.Length);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByCompanyId(int vapi, int companyId);

        public DorroRo.Domain.PackList SearchByCompanyId(int companyId)
        {
            int __ptr = PackService_searchByCompanyId(vapi, companyId);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        /// <summary>
        /// type is passed as its underlying enum value alongside the company id.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByCompanyIdAndType(int vapi, int companyId, DorroRo.Domain.CompanyType type);

        public DorroRo.Domain.PackList SearchByCompanyIdAndType(int companyId, DorroRo.Domain.CompanyType type)
        {
            int __ptr = PackService_searchByCompanyIdAndType(vapi, companyId, type);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByEphmraId(int vapi, int ephmraId);

        public DorroRo.Domain.PackList SearchByEphmraId(int ephmraId)
        {
            int __ptr = PackService_searchByEphmraId(vapi, ephmraId);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchById(int vapi, int packId);

        public DorroRo.Domain.Pack SearchById(int packId)
        {
            int __ptr = PackService_searchById(vapi, packId);
            // Single-pack lookups return a Pack wrapper or null, never an empty list.
            return __ptr == 0 ? null : new DorroRo.Domain.Pack(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByIds(int vapi, int[] packageIds, int npackageIds);

        public DorroRo.Domain.PackList SearchByIds(IEnumerable<int> packageIds)
        {
            // Ids are forwarded exactly as supplied. Nothing here removes duplicates or checks for
            // an empty set.
            int[] __packageIds = new List<int>(packageIds).ToArray();
            int __ptr = PackService_searchByIds(vapi, __packageIds, __packageIds.Length);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByIndicationId(int vapi, int indicationId);

        public DorroRo.Domain.PackList SearchByIndicationId(int indicationId)
        {
            int __ptr = PackService_searchByIndicationId(vapi, indicationId);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByIndicationIds(int vapi, int[] indicationIds, int nindicationIds);

        public DorroRo.Domain.PackList SearchByIndicationIds(IEnumerable<int> indicationIds)
        {
            int[] __indicationIds = new List<int>(indicationIds).ToArray();
            // Same array-plus-count layout as SearchByIds, but over indication ids.
            int __ptr = PackService_searchByIndicationIds(vapi, __indicationIds, __indicationIds.Length);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByLpprIds(int vapi, int[] lpprIds, int nlpprIds, int pageNumber, int pageSize);

        public DorroRo.Domain.PagedResultPackLpprCouple SearchByLpprIds(IEnumerable<int> lpprIds, int pageNumber, int pageSize)
        {
            int[] __lpprIds = new List<int>(lpprIds).ToArray();
            // Paged like GetAllPackages, but the handle is wrapped as a PagedResultPackLpprCouple.
            int __ptr = PackService_searchByLpprIds(vapi, __lpprIds, __lpprIds.Length, pageNumber, pageSize);
            return __ptr == 0 ? null : new DorroRo.Domain.PagedResultPackLpprCouple(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        /// <summary>
        /// Like SearchByCip, the name is marshalled as ANSI. Here, though, a match returns a
        /// PackList rather than a single Pack.
        /// </summary>
        public DorroRo.Domain.PackList SearchByName(string name)
        {
            int __ptr = PackService_searchByName(vapi, name);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByNameTypesAndMarketStatuses(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name, DorroRo.Domain.ProductType[] types, int ntypes, DorroRo.Domain.MarketStatus[] marketStatuses, int nmarketStatuses);

        public DorroRo.Domain.PackList SearchByNameTypesAndMarketStatuses(string name, IEnumerable<DorroRo.Domain.ProductType> types, IEnumerable<DorroRo.Domain.MarketStatus> marketStatuses)
        {
            DorroRo.Domain.ProductType[] __types = new List<DorroRo.Domain.ProductType>(types).ToArray();
            DorroRo.Domain.MarketStatus[] __marketStatuses = new List<DorroRo.Domain.MarketStatus>(marketStatuses).ToArray();
            // Same argument layout as SearchByNameWithPagedResult without the paging values. The
            // result is an unpaged PackList.
            int __ptr = PackService_searchByNameTypesAndMarketStatuses(vapi, name, __types, __types.Length, __marketStatuses, __marketStatuses.Length);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByNameWithPagedResult(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name, DorroRo.Domain.ProductType[] types, int ntypes, DorroRo.Domain.MarketStatus[] marketStatuses, int nmarketStatuses, int pageNumber, int pageSize);

        public DorroRo.Domain.PagedResultPack SearchByNameWithPagedResult(string name, IEnumerable<DorroRo.Domain.ProductType> types, IEnumerable<DorroRo.Domain.MarketStatus> marketStatuses, int pageNumber, int pageSize)
        {
            DorroRo.Domain.ProductType[] __types = new List<DorroRo.Domain.ProductType>(types).ToArray();
            DorroRo.Domain.MarketStatus[] __marketStatuses = new List<DorroRo.Domain.MarketStatus>(marketStatuses).ToArray();
            // The name, both counted arrays and the paging values go to native code in this order.
            // A zero handle becomes null.
            int __ptr = PackService_searchByNameWithPagedResult(vapi, name, __types, __types.Length, __marketStatuses, __marketStatuses.Length, pageNumber, pageSize);
            return __ptr == 0 ? null : new DorroRo.Domain.PagedResultPack(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByProductId(int vapi, int productId);

        public DorroRo.Domain.PackList SearchByProductId(int productId)
        {
            int __ptr = PackService_searchByProductId(vapi, productId);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByProductIds(int vapi, int[] productIds, int nproductIds, int pageNumber, int pageSize);

        public DorroRo.Domain.PagedResultPack SearchByProductIds(IEnumerable<int> productIds, int pageNumber, int pageSize)
        {
            int[] __productIds = new List<int>(productIds).ToArray();
            // Unlike SearchByProductId, this takes many ids and returns a page rather than a plain
            // list.
            int __ptr = PackService_searchByProductIds(vapi, __productIds, __productIds.Length, pageNumber, pageSize);
            return __ptr == 0 ? null : new DorroRo.Domain.PagedResultPack(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByProductRangeIds(int vapi, int[] productRangeIds, int nproductRangeIds);

        public DorroRo.Domain.ProductRangePackCoupleList SearchByProductRangeIds(IEnumerable<int> productRangeIds)
        {
            int[] __productRangeIds = new List<int>(productRangeIds).ToArray();
            int __ptr = PackService_searchByProductRangeIds(vapi, __productRangeIds, __productRangeIds.Length);
            // The result is wrapped as a ProductRangePackCoupleList, not a PackList.
            return __ptr == 0 ? null : new DorroRo.Domain.ProductRangePackCoupleList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByTypedCodes(int vapi, DorroRo.Domain.SearchPackCode searchPackCode, [MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.LPStr)] string[] codes, int ncodes);

        public DorroRo.Domain.PackList SearchByTypedCodes(DorroRo.Domain.SearchPackCode searchPackCode, IEnumerable<string> codes)
        {
            string[] __codes = new List<string>(codes).ToArray();
            // searchPackCode is passed by value ahead of the code array and its count.
            int __ptr = PackService_searchByTypedCodes(vapi, searchPackCode, __codes, __codes.Length);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchByUcdId(int vapi, int ucdId);

        public DorroRo.Domain.PackList SearchByUcdId(int ucdId)
        {
            int __ptr = PackService_searchByUcdId(vapi, ucdId);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchNewlyAvailablePacks(int vapi);

        public DorroRo.Domain.PackList SearchNewlyAvailablePacks()
        {
            // Takes no search argument; only the session handle is sent.
            int __ptr = PackService_searchNewlyAvailablePacks(vapi);
            return __ptr == 0 ? null : new DorroRo.Domain.PackList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern int PackService_searchPackIndicatorsByPackIds(int vapi, int[] packIds, int npackIds);

        public DorroRo.Domain.PackIndicatorsList SearchPackIndicatorsByPackIds(IEnumerable<int> packIds)
        {
            int[] __packIds = new List<int>(packIds).ToArray();
            // Returns PackIndicators entries as a list; a zero handle becomes null.
            int __ptr = PackService_searchPackIndicatorsByPackIds(vapi, __packIds, __packIds.Length);
            return __ptr == 0 ? null : new DorroRo.Domain.PackIndicatorsList(__ptr);
        }

        [DllImport("dorroro.dll")]
        private static extern DorroRo.Domain.RefundRate PackService_searchRefundingRateByIndicationId(int vapi, int packId, int indicationId);

        public DorroRo.Domain.RefundRate SearchRefundingRateByIndicationId(int packId, int indicationId)
        {
            // Same shape as GetRefundingRate but calls a separate native function. The enum value
            // is returned as is.
            DorroRo.Domain.RefundRate __ptr = PackService_searchRefundingRateByIndicationId(vapi, packId, indicationId);
            return __ptr;
        }
    }
}
