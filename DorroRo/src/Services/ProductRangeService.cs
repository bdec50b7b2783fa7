using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    /// <summary>
    /// List of available calls for ProductRangeService.
    /// </summary>
    /// <seealso cref="AbstractDalverexService{ProductRangeService}"/>
    public class ProductRangeService : AbstractDalverexService<ProductRangeService>
    {
        /// <summary>
        /// Handle set by GetInstance and passed as the first argument to every native call; it
        /// stays 0 until GetInstance runs.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Each import returns a native handle as an int, with 0 meaning no result; the public
        /// methods below turn 0 into null.
        /// </summary>
        [DllImport(@"dorroro.dll")]
        static extern int ProductRangeService_getAllProductRanges(int vapi, int pageNumber, int pageSize);

        /// <summary>
        /// The count argument must equal the array length, since the native side receives only the
        /// array's first element address.
        /// </summary>
        [DllImport(@"dorroro.dll")]
        static extern int ProductRangeService_searchByIds(int vapi, int[] productRangeIds, int nproductRangeIds);

        /// <summary>
        /// LPStr marshals the name as a null-terminated ANSI string, so characters outside the
        /// current code page may not survive.
        /// </summary>
        [DllImport(@"dorroro.dll")]
        static extern int ProductRangeService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] String productRangeName);

        [DllImport(@"dorroro.dll")]
        static extern int ProductRangeService_searchByPackIds(int vapi, int[] packIds, int npackIds);

        [DllImport(@"dorroro.dll")]
        static extern int ProductRangeService_searchByProductIds(int vapi, int[] productIds, int nproductIds);

        [DllImport(@"dorroro.dll")]
        static extern int ProductRangeService_searchByUcdIds(int vapi, int[] ucdIds, int nucdIds);

        #region implements Service
        /// <summary>
        /// Initializes the ProductRangeService
        /// </summary>
        /// <param name="vapi">The VA.PI</param>
        /// <returns>The ProductRangeService initalized</returns>
        override internal ProductRangeService GetInstance(int vapi)
        {
            // Storing the handle on this object means every caller of GetInstance shares the same
            // service and the last handle set wins.
            this.vapi = vapi;
            return this;
        }
        #endregion implements Service

        #region public getters
        /// <summary>
        /// Finds all productRanges with pagination.
        /// </summary>
        /// <param name="pageNumber">The page number</param>
        /// <param name="pageSize">The page size</param>
        /// <returns>The requested page of product ranges</returns>
        public PagedResultProductRange GetAllProductRanges(int pageNumber, int pageSize)
        {
            // Page number and page size go to the native side unchecked; their range and whether
            // paging starts at 0 or 1 are decided there.
            int instance = ProductRangeService_getAllProductRanges(vapi, pageNumber, pageSize);
            // A 0 handle means the native call produced no page, and it is reported as null rather
            // than an empty result.
            if (instance != 0)
                return new PagedResultProductRange(instance);
            else
                return null;
        }

        /// <summary>
        /// Finds all productRanges whose id match the forwarded ids list.
        /// </summary>
        /// <param name="productRangeIds">The productRanges ids.</param>
        /// <returns>Every product with id included in productRangeIds</returns>
        public ProductRangeList SearchByIds(IEnumerable<int> productRangeIds)
        {
            // The sequence is copied into an array because the native call needs contiguous memory
            // and an explicit count; an empty input sends length 0.
            var productRangeIdsArray = new List<int>(productRangeIds).ToArray();
            // Both the array and its length come from the same copy, so the count always matches
            // what is marshalled.
            int instance = ProductRangeService_searchByIds(vapi, productRangeIdsArray, productRangeIdsArray.Length);
            if (instance != 0)
                return new ProductRangeList(instance);
            else
                return null;
        }

        /// <summary>
        /// Finds all productRanges whose their name match the forwarded name.
        /// </summary>
        /// <param name="productRangeName">The productRanges name.</param>
        /// <returns>Every product with name matching productRangeName</returns>
        public ProductRangeList SearchByName(String productRangeName)
        {
            int instance = ProductRangeService_searchByName(vapi, productRangeName);
            if (instance != 0)
                return new ProductRangeList(instance);
            else
                return null;
        }

        /// <summary>
        /// Finds all productRanges whose their pack ids are in the forwarded list.
        /// </summary>
        /// <param name="packIds">The packs ids.</param>
        /// <returns>Every product with pack.id included in packIds</returns>
        public ProductRangePackCoupleList SearchByPackIds(IEnumerable<int> packIds)
        {
            // Copied once so a lazily evaluated sequence is enumerated only once and the length
            // matches the array.
            var packIdsArray = new List<int>(packIds).ToArray();
            int instance = ProductRangeService_searchByPackIds(vapi, packIdsArray, packIdsArray.Length);
            if (instance != 0)
                return new ProductRangePackCoupleList(instance);
            else
                return null;
        }

        /// <summary>
        /// Finds all productRanges whose their product ids are in the forwarded list.
        /// </summary>
        /// <param name="productIds">The products ids.</param>
        /// <returns>Every product with product.id included in productIds</returns>
        public ProductRangeProductCoupleList SearchByProductIds(IEnumerable<int> productIds)
        {
            // Copied once so a lazily evaluated sequence is enumerated only once and the length
            // matches the array.
            var productIdsArray = new List<int>(productIds).ToArray();
            int instance = ProductRangeService_searchByProductIds(vapi, productIdsArray, productIdsArray.Length);
            if (instance != 0)
                return new ProductRangeProductCoupleList(instance);
            else
                return null;
        }

        /// <summary>
        /// Finds all productRanges whose their ucd ids are in the forwarded list.
        /// </summary>
        /// <param name="ucdIds">The ucds ids.</param>
        /// <returns>Every product with ucd.id included in ucdIds</returns>
        public ProductRangeUcdCoupleList SearchByUcdIds(IEnumerable<int> ucdIds)
        {
            // Copied once so a lazily evaluated sequence is enumerated only once and the length
            // matches the array.
            var ucdsIdArray = new List<int>(ucdIds).ToArray();
            int instance = ProductRangeService_searchByUcdIds(vapi, ucdsIdArray, ucdsIdArray.Length);
            if (instance != 0)
                return new ProductRangeUcdCoupleList(instance);
            else
                return null;
        }
        #endregion public getters
    }
}
