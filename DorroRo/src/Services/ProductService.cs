/*
 * Gives managed callers product lookups that run in native functions exported by dorroro.dll.
 * GetInstance stores the vapi value it is given and returns the same object, so it has to run
 * before any search. Every public method then sends that stored value as the first native
 * argument. Collection parameters are first copied into arrays, and each array's Length is sent
 * beside it as its count. Apart from HasCommonNameGroupSafetyAlert, which returns a native enum
 * value as is, the native results are integer handles.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;
using System.Collections.Generic;

namespace DorroRo.Services
{
    /// <summary>
    /// This is a thin wrapper over dorroro.dll. Each public method marshals its arguments, makes
    /// one native call, and wraps a non-zero result handle in a domain object or returns null.
    /// </summary>
    public class ProductService :
        AbstractDalverexService<ProductService>
    {
        /// <summary>
        /// Every extern below takes this value as its first argument. It is 0, the Int32 default,
        /// until GetInstance assigns it. Each later GetInstance call on this object replaces it for
        /// every method.
        /// </summary>
        private Int32 vapi;

        /// <summary>
        /// Each extern binds by exact name to an export of dorroro.dll, and the export is resolved
        /// when the method is first called. A renamed or missing export therefore fails at that
        /// call with EntryPointNotFoundException, not when the class loads.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_directSearchByName(Int32 vapi, [MarshalAs (UnmanagedType.LPStr)] String name);

        /// <summary>
        /// LPStr sends the name as a null-terminated ANSI copy. The native side learns each array's
        /// length only from the int that follows it, which the wrappers fill from the array's
        /// Length.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_getAllProductFull(Int32 vapi, [MarshalAs (UnmanagedType.LPStr)] String name, MarketStatus[] marketStatuses, int nmarketStatuses, ProductApiFilter productApiFilter, ProductType[] types, int ntypes, Aggregate[] aggregates, int naggregates, int pageNumber, int pageSize);

        /// <summary>
        /// The parameter order here differs from getAllProductFull: the filter comes right after
        /// vapi, and types come before market statuses.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_getAllProducts(Int32 vapi, ProductApiFilter productApiFilter, ProductType[] types, int ntypes, MarketStatus[] marketStatuses, int nmarketStatuses, int pageNumber, int pageSize);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_getAsmr(Int32 vapi, Int32 productId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_getGalenicForm(Int32 vapi, Int32 productId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_getPrescriptionMode(Int32 vapi, Int32 productId);

        /// <summary>
        /// An Aggregate, like every enum element in these arrays, crosses as its underlying integer
        /// value. Changing an enum member's numeric value changes what the native side receives.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_getProductFullByIds(Int32 vapi, Int32[] productIds, int nproductIds, Aggregate[] aggregates, int naggregates);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_getRoute(Int32 vapi, Int32 productId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_getSmr(Int32 vapi, Int32 productId);

        /// <summary>
        /// This is the only import whose declared return is an enum rather than an Int32 handle.
        /// The native return value is read directly as a SafetyAlertStatus.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern SafetyAlertStatus ProductService_hasCommonNameGroupSafetyAlert(Int32 vapi, Int32 productId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByAtcId(Int32 vapi, Int32 atcId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByAtcIds(Int32 vapi, Int32[] atcIds, int natcIds);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByCis(Int32 vapi, [MarshalAs (UnmanagedType.LPStr)] String cis);

        /// <summary>
        /// LPArray with ArraySubType LPStr makes the marshaler build a native array of pointers,
        /// one null-terminated ANSI string per element, for the length of the call. ncis carries
        /// the element count.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByCodes(Int32 vapi, [MarshalAs (UnmanagedType.LPArray, ArraySubType = UnmanagedType.LPStr)] String[] cis, int ncis);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByCommonNameGroupId(Int32 vapi, Int32 commonNameGroupId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByCompanyId(Int32 vapi, Int32 companyId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByContraIndicationId(Int32 vapi, Int32 contraIndicationId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByDrugInteractionClassId(Int32 vapi, Int32 drugInteractionClassId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByEphmraId(Int32 vapi, Int32 ephmraId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByFoodInteractionId(Int32 vapi, Int32 foodInteractionId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByGenericGroupId(Int32 vapi, Int32 genericGroupId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchById(Int32 vapi, Int32 productId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByIds(Int32 vapi, Int32[] productIds, int nproductIds);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByIndicationGroupId(Int32 vapi, Int32 indicationGroupId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByIndicationId(Int32 vapi, Int32 indicationId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByIndicationsGroupId(Int32 vapi, Int32 indicationsGroupId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByMoleculeId(Int32 vapi, Int32 moleculeId);

        /// <summary>
        /// SubstanceType crosses as its underlying integer, the same way ProductType does in
        /// searchByNameAndType.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByMoleculeIdAndType(Int32 vapi, Int32 moleculeId, SubstanceType substanceType);

        /// <summary>
        /// There are two arrays with separate counts. Nothing on the managed side pairs moleculeIds
        /// with substanceTypes by position or requires their lengths to match.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByMoleculeIds(Int32 vapi, Int32[] moleculeIds, int nmoleculeIds, SubstanceType[] substanceTypes, int nsubstanceTypes);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByName(Int32 vapi, [MarshalAs (UnmanagedType.LPStr)] String name);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByNameAndType(Int32 vapi, [MarshalAs (UnmanagedType.LPStr)] String name, ProductType type);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByNameWithPagedResult(Int32 vapi, [MarshalAs (UnmanagedType.LPStr)] String name, ProductType[] types, int ntypes, MarketStatus[] marketStatuses, int nmarketStatuses, int pageNumber, int pageSize);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByNameWithTypes(Int32 vapi, [MarshalAs (UnmanagedType.LPStr)] String name, ProductType[] types, int ntypes);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByPackId(Int32 vapi, Int32 packId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByPrecautionId(Int32 vapi, Int32 precautionId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByProductRangeIds(Int32 vapi, Int32[] productRangeIds, int nproductRangeIds);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchBySaumonId(Int32 vapi, Int32 saumonId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchBySaumonIds(Int32 vapi, Int32[] saumonIds, int nsaumonIds);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchBySempId(Int32 vapi, Int32 sempId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchBySempIds(Int32 vapi, Int32[] sempIds, int nsempIds);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchBySideEffectId(Int32 vapi, Int32 sideEffectId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByUcdId(Int32 vapi, Int32 ucdId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByDalverexId(Int32 vapi, Int32 dalverexId);

        /// <summary>
        /// The count parameter is named nvidalIds. The marshaler uses only its position, so it
        /// still carries the length of dalverexIds.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByDalverexIds(Int32 vapi, Int32[] dalverexIds, int nvidalIds);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchByWarningId(Int32 vapi, Int32 warningId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchNewlyAvailableProducts(Int32 vapi);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchProductIndicatorsByProductIds(Int32 vapi, Int32[] productIds, int nproductIds);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchProductRoutesCouplesByProductIds(Int32 vapi, Int32[] productIds, int nproductIds);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchProductsByUcdId(Int32 vapi, Int32 ucdId);

        /// <summary>
        /// The product array and its count come first, then the single indicationId.
        /// searchWithoutInteractionsByDalverexId below uses the same layout.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchWithoutInteractionsByIndicationId(Int32 vapi, Int32[] productIds, int nproductIds, Int32 indicationId);

        [DllImport("dorroro.dll")]
        private static extern Int32 ProductService_searchWithoutInteractionsByDalverexId(Int32 vapi, Int32[] productIds, int nproductIds, Int32 dalverexId);

        /// <summary>
        /// Nothing is allocated here. The same object comes back after vapi is stored, so any
        /// earlier reference to it also starts using the new value. No other member writes vapi.
        /// </summary>
        internal override ProductService GetInstance(Int32 vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// This calls a different export from SearchByName even though both take only a name and
        /// return a ProductList.
        /// </summary>
        public ProductList DirectSearchByName(String name) {
            // The name is copied to ANSI for this call only. Characters that the current ANSI code
            // page cannot represent may not survive the conversion.
            Int32 result = ProductService_directSearchByName(vapi, name);
            // For example, a native return of 4096 yields new ProductList(4096), and a return of 0
            // yields null. From this value alone a caller cannot tell why nothing came back.
            return result != 0 ? new ProductList(result) : null;
        }

        public PagedResultProductFull GetAllProductFull(String name, IEnumerable<MarketStatus> marketStatuses, ProductApiFilter productApiFilter, IEnumerable<ProductType> types, IEnumerable<Aggregate> aggregates, Int32 pageNumber, Int32 pageSize) {
            Int32 result;
            // new List<T>(sequence) walks the sequence exactly once, so a lazy query runs one
            // time. A null sequence throws ArgumentNullException before any native call is made.
            MarketStatus[] marketStatusesArray = (new List<MarketStatus>(marketStatuses)).ToArray();
            ProductType[] typesArray = (new List<ProductType>(types)).ToArray();
            Aggregate[] aggregatesArray = (new List<Aggregate>(aggregates)).ToArray();
            // Each array travels with its own Length. For example, two market statuses and no
            // types send counts 2 and 0. pageNumber and pageSize are forwarded unchanged, and this
            // method does no range check on them.
            result = ProductService_getAllProductFull(vapi, name, marketStatusesArray, marketStatusesArray.Length, productApiFilter, typesArray, typesArray.Length, aggregatesArray, aggregatesArray.Length, pageNumber, pageSize);
            return result != 0 ? new PagedResultProductFull(result) : null;
        }

        /// <summary>
        /// The managed parameter order matches the extern, not GetAllProductFull: the filter comes
        /// first, and types come before market statuses.
        /// </summary>
        public PagedResultProduct GetAllProducts(ProductApiFilter productApiFilter, IEnumerable<ProductType> types, IEnumerable<MarketStatus> marketStatuses, Int32 pageNumber, Int32 pageSize) {
            Int32 result;
            ProductType[] typesArray = (new List<ProductType>(types)).ToArray();
            MarketStatus[] marketStatusesArray = (new List<MarketStatus>(marketStatuses)).ToArray();
            // Types and market statuses are passed in the extern's order. Swapping the two arrays
            // would not compile, because their element types differ.
            result = ProductService_getAllProducts(vapi, productApiFilter, typesArray, typesArray.Length, marketStatusesArray, marketStatusesArray.Length, pageNumber, pageSize);
            return result != 0 ? new PagedResultProduct(result) : null;
        }

        /// <summary>
        /// productId goes straight through. The managed side does no check for zero or negative
        /// ids, here or in the other single-id lookups.
        /// </summary>
        public AsmrList GetAsmr(Int32 productId) {
            Int32 result = ProductService_getAsmr(vapi, productId);
            return result != 0 ? new AsmrList(result) : null;
        }

        /// <summary>
        /// The result is one GalenicForm for the product, not a list.
        /// </summary>
        public GalenicForm GetGalenicForm(Int32 productId) {
            Int32 result = ProductService_getGalenicForm(vapi, productId);
            return result != 0 ? new GalenicForm(result) : null;
        }

        /// <summary>
        /// The result is one PrescriptionMode object, built from the handle the same way the other
        /// lookups build theirs.
        /// </summary>
        public PrescriptionMode GetPrescriptionMode(Int32 productId) {
            Int32 result = ProductService_getPrescriptionMode(vapi, productId);
            return result != 0 ? new PrescriptionMode(result) : null;
        }

        public ProductFullList GetProductFullByIds(IEnumerable<int> productIds, IEnumerable<Aggregate> aggregates) {
            Int32 result;
            // Order and duplicates are kept. For example, ids {12, 7, 12} become an array of
            // length 3 sent with count 3.
            int[] productIdsArray = (new List<int>(productIds)).ToArray();
            Aggregate[] aggregatesArray = (new List<Aggregate>(aggregates)).ToArray();
            // int and enum arrays are blittable, so the marshaler pins them and passes pointers
            // that stay valid only for the length of this call.
            result = ProductService_getProductFullByIds(vapi, productIdsArray, productIdsArray.Length, aggregatesArray, aggregatesArray.Length);
            return result != 0 ? new ProductFullList(result) : null;
        }

        /// <summary>
        /// The route lookup returns a RouteList even though it takes a single product id.
        /// </summary>
        public RouteList GetRoute(Int32 productId) {
            Int32 result = ProductService_getRoute(vapi, productId);
            return result != 0 ? new RouteList(result) : null;
        }

        /// <summary>
        /// This follows the GetAsmr pattern but calls getSmr and wraps the handle in SmrList.
        /// </summary>
        public SmrList GetSmr(Int32 productId) {
            Int32 result = ProductService_getSmr(vapi, productId);
            return result != 0 ? new SmrList(result) : null;
        }

        public SafetyAlertStatus HasCommonNameGroupSafetyAlert(Int32 productId) {
            // There is no zero check and no domain object here. A native 0 comes back as the
            // SafetyAlertStatus whose value is 0, and an undefined number is still returned as
            // that enum type.
            SafetyAlertStatus result = ProductService_hasCommonNameGroupSafetyAlert(vapi, productId);
            return result;
        }

        public ProductList SearchByAtcId(Int32 atcId) {
            Int32 result = ProductService_searchByAtcId(vapi, atcId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByAtcIds(IEnumerable<int> atcIds) {
            Int32 result;
            // An empty atcIds sequence still makes the native call, with a zero-length array and
            // count 0.
            int[] atcIdsArray = (new List<int>(atcIds)).ToArray();
            result = ProductService_searchByAtcIds(vapi, atcIdsArray, atcIdsArray.Length);
            return result != 0 ? new ProductList(result) : null;
        }

        /// <summary>
        /// A CIS lookup returns a single Product, while SearchByCodes below accepts many strings
        /// and returns a ProductList.
        /// </summary>
        public Product SearchByCis(String cis) {
            Int32 result = ProductService_searchByCis(vapi, cis);
            return result != 0 ? new Product(result) : null;
        }

        public ProductList SearchByCodes(IEnumerable<String> cis) {
            Int32 result;
            // Each string is converted to its own ANSI copy for the call. The cis array itself is
            // only a snapshot of the sequence when the call starts.
            String[] cisArray = (new List<String>(cis)).ToArray();
            result = ProductService_searchByCodes(vapi, cisArray, cisArray.Length);
            return result != 0 ? new ProductList(result) : null;
        }

        /// <summary>
        /// This method and the id searches that follow differ only in which export they call and
        /// which id they forward. Each wraps a non-zero handle in ProductList.
        /// </summary>
        public ProductList SearchByCommonNameGroupId(Int32 commonNameGroupId) {
            Int32 result = ProductService_searchByCommonNameGroupId(vapi, commonNameGroupId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByCompanyId(Int32 companyId) {
            Int32 result = ProductService_searchByCompanyId(vapi, companyId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByContraIndicationId(Int32 contraIndicationId) {
            Int32 result = ProductService_searchByContraIndicationId(vapi, contraIndicationId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByDrugInteractionClassId(Int32 drugInteractionClassId) {
            Int32 result = ProductService_searchByDrugInteractionClassId(vapi, drugInteractionClassId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByEphmraId(Int32 ephmraId) {
            Int32 result = ProductService_searchByEphmraId(vapi, ephmraId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByFoodInteractionId(Int32 foodInteractionId) {
            Int32 result = ProductService_searchByFoodInteractionId(vapi, foodInteractionId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByGenericGroupId(Int32 genericGroupId) {
            Int32 result = ProductService_searchByGenericGroupId(vapi, genericGroupId);
            return result != 0 ? new ProductList(result) : null;
        }

        /// <summary>
        /// SearchById returns one Product, while SearchByIds below returns a ProductList for
        /// several ids.
        /// </summary>
        public Product SearchById(Int32 productId) {
            Int32 result = ProductService_searchById(vapi, productId);
            return result != 0 ? new Product(result) : null;
        }

        public ProductList SearchByIds(IEnumerable<int> productIds) {
            Int32 result;
            // The ids are copied in the caller's order, and duplicates are kept, the same as in
            // GetProductFullByIds.
            int[] productIdsArray = (new List<int>(productIds)).ToArray();
            result = ProductService_searchByIds(vapi, productIdsArray, productIdsArray.Length);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByIndicationGroupId(Int32 indicationGroupId) {
            Int32 result = ProductService_searchByIndicationGroupId(vapi, indicationGroupId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByIndicationId(Int32 indicationId) {
            Int32 result = ProductService_searchByIndicationId(vapi, indicationId);
            return result != 0 ? new ProductList(result) : null;
        }

        /// <summary>
        /// This calls searchByIndicationsGroupId, which is a different export from
        /// searchByIndicationGroupId used by SearchByIndicationGroupId above. The two are not
        /// aliases on the managed side.
        /// </summary>
        public ProductList SearchByIndicationsGroupId(Int32 indicationsGroupId) {
            Int32 result = ProductService_searchByIndicationsGroupId(vapi, indicationsGroupId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByMoleculeId(Int32 moleculeId) {
            Int32 result = ProductService_searchByMoleculeId(vapi, moleculeId);
            return result != 0 ? new ProductList(result) : null;
        }

        /// <summary>
        /// This narrows SearchByMoleculeId by a SubstanceType, which is sent as its integer value.
        /// </summary>
        public ProductList SearchByMoleculeIdAndType(Int32 moleculeId, SubstanceType substanceType) {
            Int32 result = ProductService_searchByMoleculeIdAndType(vapi, moleculeId, substanceType);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByMoleculeIds(IEnumerable<int> moleculeIds, IEnumerable<SubstanceType> substanceTypes) {
            Int32 result;
            int[] moleculeIdsArray = (new List<int>(moleculeIds)).ToArray();
            SubstanceType[] substanceTypesArray = (new List<SubstanceType>(substanceTypes)).ToArray();
            // The counts are independent. For example, moleculeIds {3, 8} with one substance type
            // send counts 2 and 1, and the managed side does not object.
            result = ProductService_searchByMoleculeIds(vapi, moleculeIdsArray, moleculeIdsArray.Length, substanceTypesArray, substanceTypesArray.Length);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByName(String name) {
            Int32 result = ProductService_searchByName(vapi, name);
            return result != 0 ? new ProductList(result) : null;
        }

        /// <summary>
        /// A single ProductType filter goes out as an integer, unlike SearchByNameWithTypes, which
        /// sends an array and count.
        /// </summary>
        public ProductList SearchByNameAndType(String name, ProductType type) {
            Int32 result = ProductService_searchByNameAndType(vapi, name, type);
            return result != 0 ? new ProductList(result) : null;
        }

        public PagedResultProduct SearchByNameWithPagedResult(String name, IEnumerable<ProductType> types, IEnumerable<MarketStatus> marketStatuses, Int32 pageNumber, Int32 pageSize) {
            Int32 result;
            ProductType[] typesArray = (new List<ProductType>(types)).ToArray();
            MarketStatus[] marketStatusesArray = (new List<MarketStatus>(marketStatuses)).ToArray();
            // Types go before market statuses, as in GetAllProducts. The page values are forwarded
            // unchanged to the export.
            result = ProductService_searchByNameWithPagedResult(vapi, name, typesArray, typesArray.Length, marketStatusesArray, marketStatusesArray.Length, pageNumber, pageSize);
            return result != 0 ? new PagedResultProduct(result) : null;
        }

        public ProductList SearchByNameWithTypes(String name, IEnumerable<ProductType> types) {
            Int32 result;
            ProductType[] typesArray = (new List<ProductType>(types)).ToArray();
            // An empty types sequence still makes the call, with a zero-length array and count 0.
            result = ProductService_searchByNameWithTypes(vapi, name, typesArray, typesArray.Length);
            return result != 0 ? new ProductList(result) : null;
        }

        /// <summary>
        /// A pack id resolves to one Product rather than a list.
        /// </summary>
        public Product SearchByPackId(Int32 packId) {
            Int32 result = ProductService_searchByPackId(vapi, packId);
            return result != 0 ? new Product(result) : null;
        }

        public ProductList SearchByPrecautionId(Int32 precautionId) {
            Int32 result = ProductService_searchByPrecautionId(vapi, precautionId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductRangeProductCoupleList SearchByProductRangeIds(IEnumerable<int> productRangeIds) {
            Int32 result;
            int[] productRangeIdsArray = (new List<int>(productRangeIds)).ToArray();
            result = ProductService_searchByProductRangeIds(vapi, productRangeIdsArray, productRangeIdsArray.Length);
            // The handle is wrapped in ProductRangeProductCoupleList, not ProductList, because
            // this export returns product range and product pairs.
            return result != 0 ? new ProductRangeProductCoupleList(result) : null;
        }

        public ProductList SearchBySaumonId(Int32 saumonId) {
            Int32 result = ProductService_searchBySaumonId(vapi, saumonId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchBySaumonIds(IEnumerable<int> saumonIds) {
            Int32 result;
            int[] saumonIdsArray = (new List<int>(saumonIds)).ToArray();
            // This is the batch form of SearchBySaumonId. Its ids are copied in order, duplicates
            // included.
            result = ProductService_searchBySaumonIds(vapi, saumonIdsArray, saumonIdsArray.Length);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchBySempId(Int32 sempId) {
            Int32 result = ProductService_searchBySempId(vapi, sempId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchBySempIds(IEnumerable<int> sempIds) {
            Int32 result;
            int[] sempIdsArray = (new List<int>(sempIds)).ToArray();
            // This is the batch form of SearchBySempId, built the same way as SearchBySaumonIds.
            result = ProductService_searchBySempIds(vapi, sempIdsArray, sempIdsArray.Length);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchBySideEffectId(Int32 sideEffectId) {
            Int32 result = ProductService_searchBySideEffectId(vapi, sideEffectId);
            return result != 0 ? new ProductList(result) : null;
        }

        /// <summary>
        /// A single Product comes back here. SearchProductsByUcdId below calls a different export
        /// with the same kind of id and returns a ProductList.
        /// </summary>
        public Product SearchByUcdId(Int32 ucdId) {
            Int32 result = ProductService_searchByUcdId(vapi, ucdId);
            return result != 0 ? new Product(result) : null;
        }

        public ProductList SearchByDalverexId(Int32 dalverexId) {
            Int32 result = ProductService_searchByDalverexId(vapi, dalverexId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByDalverexIds(IEnumerable<int> dalverexIds) {
            Int32 result;
            int[] dalverexIdsArray = (new List<int>(dalverexIds)).ToArray();
            // The array Length goes into the extern parameter named nvidalIds.
            result = ProductService_searchByDalverexIds(vapi, dalverexIdsArray, dalverexIdsArray.Length);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchByWarningId(Int32 warningId) {
            Int32 result = ProductService_searchByWarningId(vapi, warningId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchNewlyAvailableProducts() {
            // Besides the stored vapi, this search sends no input.
            Int32 result = ProductService_searchNewlyAvailableProducts(vapi);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductIndicatorsList SearchProductIndicatorsByProductIds(IEnumerable<int> productIds) {
            Int32 result;
            int[] productIdsArray = (new List<int>(productIds)).ToArray();
            result = ProductService_searchProductIndicatorsByProductIds(vapi, productIdsArray, productIdsArray.Length);
            // The handle goes to ProductIndicatorsList, which differs from the product lists
            // returned by the other id-array searches.
            return result != 0 ? new ProductIndicatorsList(result) : null;
        }

        public ProductRouteListCoupleList SearchProductRoutesCouplesByProductIds(IEnumerable<int> productIds) {
            Int32 result;
            int[] productIdsArray = (new List<int>(productIds)).ToArray();
            result = ProductService_searchProductRoutesCouplesByProductIds(vapi, productIdsArray, productIdsArray.Length);
            // A non-zero handle becomes a ProductRouteListCoupleList, which pairs products with
            // route lists. It does not hold a plain product list.
            return result != 0 ? new ProductRouteListCoupleList(result) : null;
        }

        public ProductList SearchProductsByUcdId(Int32 ucdId) {
            // The only difference from SearchByUcdId is the export called and the list result
            // type.
            Int32 result = ProductService_searchProductsByUcdId(vapi, ucdId);
            return result != 0 ? new ProductList(result) : null;
        }

        public ProductList SearchWithoutInteractionsByIndicationId(IEnumerable<int> productIds, Int32 indicationId) {
            Int32 result;
            int[] productIdsArray = (new List<int>(productIds)).ToArray();
            // The product ids and their count go first and indicationId last, matching the
            // extern's parameter order.
            result = ProductService_searchWithoutInteractionsByIndicationId(vapi, productIdsArray, productIdsArray.Length, indicationId);
            return result != 0 ? new ProductList(result) : null;
        }

        /// <summary>
        /// This has the same shape as SearchWithoutInteractionsByIndicationId, but the single id is
        /// sent as dalverexId.
        /// </summary>
        public ProductList SearchWithoutInteractionsByDalverexId(IEnumerable<int> productIds, Int32 dalverexId) {
            Int32 result;
            int[] productIdsArray = (new List<int>(productIds)).ToArray();
            // dalverexId is forwarded last, after the array and its count, in the same slot that
            // indicationId takes in the indication variant.
            result = ProductService_searchWithoutInteractionsByDalverexId(vapi, productIdsArray, productIdsArray.Length, dalverexId);
            // As in the other handle-returning wrappers, a zero handle gives null rather than an
            // empty ProductList, so callers that iterate the result need a null check.
            return result != 0 ? new ProductList(result) : null;
        }
    }
}
