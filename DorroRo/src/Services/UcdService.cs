using System.Collections.Generic;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
	/// <summary>
	/// Thin P/Invoke facade over the native UCD search functions; every lookup returns a native
	/// handle, and a handle of 0 is mapped to a null result.
	/// </summary>
	public class UcdService : AbstractDalverexService<UcdService>
	{
		/// <summary>
		/// Each imported array parameter is followed by its element count, because a bare C array
		/// carries no length across the native boundary.
		/// </summary>
		[DllImport("dorroro.dll")]
		static extern int UcdService_getAllUcdFull(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name, UcdApiFilter ucdApiFilter, MarketStatus[] marketStatuses, int nmarketStatuses, Aggregate[] aggregates, int naggregates, int pageNumber, int pageSize);

		[DllImport("dorroro.dll")]
		static extern int UcdService_getAllUcdFullByIds(int vapi, int[] ucdIds, int nucdIds, Aggregate[] aggregates, int naggregates);

		[DllImport("dorroro.dll")]
		static extern int UcdService_getAllUcds(int vapi, UcdApiFilter ucdApiFilter, MarketStatus[] marketStatuses, int nmarketStatuses, int pageNumber, int pageSize);

		[DllImport("dorroro.dll")]
		static extern int UcdService_getUcdsPosologyUnitsAndItemsConcentrationsByUcdIds(int vapi, int[] ucdIds, int nucdIds);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchByCode(int vapi, [MarshalAs(UnmanagedType.LPStr)] string code);

		/// <summary>
		/// The string array is marshalled as an array of ANSI char pointers, so characters outside
		/// the system ANSI code page may not arrive intact.
		/// </summary>
		[DllImport("dorroro.dll")]
		static extern int UcdService_searchByCodes(int vapi, [MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.LPStr)] string[] codes, int ncodes);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchByCommonNameGroupId(int vapi, int commonNameGroupId);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchByCompanyId(int vapi, int companyId);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchByCompanyIdAndType(int vapi, int companyId, CompanyType type);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchById(int vapi, int ucdId);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchByIds(int vapi, int[] ucdIds, int nucdIds);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchByNameWithPagedResult(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name, MarketStatus[] marketStatuses, int nmarketStatuses, int pageNumber, int pageSize);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchByPackId(int vapi, int packId);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchByProductId(int vapi, int productId);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchByProductRangeIds(int vapi, int[] productRangeIds, int nproductRangeIds);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchNewlyAvailableUcds(int vapi);

		[DllImport("dorroro.dll")]
		static extern int UcdService_searchUcdIndicatorsByUcdIds(int vapi, int[] ucdIds, int nucdIds);

		/// <summary>
		/// Native session handle passed as the first argument of every call; it stays 0 until
		/// GetInstance sets it.
		/// </summary>
		private int vapi;

		/// <summary>
		/// Rebinds this same object to the given session and returns it, so the service holds one
		/// session at a time.
		/// </summary>
		internal override UcdService GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}

		/// <summary>
		/// Get all ucd full using filters<br/>
		///<br/>
		/// Call :<br/>
		///		GET /ucd/full?<br/>
		///			&amp;amp;name={name}<br/>
		///			&amp;amp;filter[form]={form}<br/>
		///			&amp;amp;filter[forms][]={form}<br/>
		///			&amp;amp;filter[group]={commonNameGroupId}<br/>
		///			&amp;amp;filter[groups][]={commonNameGroupId}<br/>
		///			&amp;amp;filter[managementClass][]={managementClass}<br/>
		///			&amp;amp;filter[managementClasses][]={managementClass}<br/>
		///			&amp;amp;filter[newlyAvailable]={true|false}<br/>
		///			&amp;amp;filter[administrationRoutes][]={administrationRoute}<br/>
		///			&amp;amp;filter[administrationRoutes][]={administrationRoute}<br/>
		///			&amp;amp;filter[companyId]={companyId}<br/>
		///			&amp;amp;filter[companyType]={prescribed|administrative}<br/>
		///			&amp;amp;filter[ucdIndications][]={ucdIndication}<br/>
		///			&amp;amp;filter[ucdIndications][]={ucdIndication}<br/>
		///			&amp;amp;filter[packId]={packId}<br/>
		///			&amp;amp;filter[ucdIds]={ucdId}<br/>
		///			&amp;amp;filter[ucdCodes][]={ucdCode}<br/>
		///			&amp;amp;filter[ucdCodes][]={ucdCode}<br/>
		///			&amp;amp;filter[ucdCodeText]={ucdCode}<br/>
		///			&amp;amp;filter[chemicalSubstanceId]={chemicalSubstanceId}<br/>
		///			&amp;amp;filter[atc7Id]={atc7Id} <pre><code>
		///			&amp;amp;filter[pharmacotherapeuticClassIds][]={pharmacotherapeuticClassId}<br/>
		///			&amp;amp;filter[pharmacotherapeuticClassIds][]={pharmacotherapeuticClassId}<br/>
		///			&amp;amp;filter[productRangeIds][]={productRangeId}<br/>
		///			&amp;amp;filter[productRangeIds][]={productRangeId}<br/>
		///			&amp;amp;filter[pharmaceuticalFormNameInSpecies][]={pharmaceuticalFormNameInSpecies}<br/>
		///			&amp;amp;filter[pharmaceuticalFormNameInSpecies][]={pharmaceuticalFormNameInSpecies}<br/>
		///			&amp;amp;filter[targetSpecies][]={targetSpecies}<br/>
		///			&amp;amp;filter[targetSpecies][]={targetSpecies}<br/>
		///			&amp;amp;marketStatuses[]={marketStatus}&amp;amp;marketStatuses[]={marketStatus} <br/>
		///			&amp;amp;aggregates[]={aggregateAlgorithmName}&amp;amp;aggregates[]={aggregateAlgorithmName}<br/>
		///			&amp;amp;page[number]=1<br/>
		///			&amp;amp;page[size]=10<br/>
		/// </code></pre>
		/// </summary>
		/// <param name="name">Medical Substances/Group</param>
		/// <param name="ucdApiFilter">Filter on UCDs</param>
		/// <param name="marketStatuses">Market statuses</param>
		/// <param name="aggregates">Aggregate algorithms</param>
		/// <param name="pageNumber">The page number (default = 1)</param>
		/// <param name="pageSize">The number of element (product) per page (default = 100)</param>
		/// <returns>A list of UCD full using filters</returns>
		public PagedResultUcdFull GetAllUcdFull(string name, UcdApiFilter ucdApiFilter, IEnumerable<MarketStatus> marketStatuses, IEnumerable<Aggregate> aggregates, int pageNumber, int pageSize)
		{
			// Both sequences are copied into arrays because the native side needs contiguous
			// memory plus an explicit length; a null sequence throws here, before any native call.
			int instance;
			MarketStatus[] parammarketStatuses = new List<MarketStatus>(marketStatuses).ToArray();
			Aggregate[] paramaggregates = new List<Aggregate>(aggregates).ToArray();
			// An empty status or aggregate array is passed with a count of 0; how the native side
			// treats an empty filter is decided there.
			instance = UcdService_getAllUcdFull(vapi, name, ucdApiFilter, parammarketStatuses, parammarketStatuses.Length, paramaggregates, paramaggregates.Length, pageNumber, pageSize);
			// A zero handle means the native side found or returned nothing, and the caller gets
			// null rather than an empty page.
			if (instance != 0) return new PagedResultUcdFull(instance);
			else return null;
		}

		/// <summary>
		/// Get all ucds full by ids<br/>
		///<br/>
		/// Call :<br/>
		///		POST /ucd/full/get_list<br/>
		///			&amp;amp;aggregates[]={aggregateAlgorithmName}&amp;amp;aggregates[]={aggregateAlgorithmName} <br/>
		///			--data &amp;quot;ucdIds[]={ucdId}&amp;amp;ucdIds[]={ucdId} <pre><code>...&amp;amp;ucdIds[]={ucdId}&amp;quot;
		///</code></pre>
		/// </summary>
		/// <param name="ucdIds">An array of UCD id</param>
		/// <param name="aggregates">Aggregate algorithms</param>
		/// <returns>A list of ucds full</returns>
		public UcdFullList GetAllUcdFullByIds(IEnumerable<int> ucdIds, IEnumerable<Aggregate> aggregates)
		{
			int instance;
			// Ids are copied into an int array so the length passed alongside always matches the
			// data; for example, three ids give a count of 3.
			int[] paramucdIds = new List<int>(ucdIds).ToArray();
			Aggregate[] paramaggregates = new List<Aggregate>(aggregates).ToArray();
			instance = UcdService_getAllUcdFullByIds(vapi, paramucdIds, paramucdIds.Length, paramaggregates, paramaggregates.Length);
			if (instance != 0) return new UcdFullList(instance);
			else return null;
		}

		/// <summary>
		/// Get all ucd using filters<br/>
		///<br/>
		/// Call :<br/>
		///		GET /ucd?<br/>
		///			&amp;amp;filter[form]={form}<br/>
		///			&amp;amp;filter[forms][]={form}<br/>
		///			&amp;amp;filter[group]={commonNameGroupId}<br/>
		///			&amp;amp;filter[groups][]={commonNameGroupId}<br/>
		///			&amp;amp;filter[managementClass][]={managementClass}<br/>
		///			&amp;amp;filter[managementClasses][]={managementClass}<br/>
		///			&amp;amp;filter[newlyAvailable]={true|false}<br/>
		///			&amp;amp;filter[administrationRoutes][]={administrationRoute}<br/>
		///			&amp;amp;filter[administrationRoutes][]={administrationRoute}<br/>
		///			&amp;amp;filter[companyId]={companyId}<br/>
		///			&amp;amp;filter[companyType]={prescribed|administrative}<br/>
		///			&amp;amp;filter[ucdIndications][]={ucdIndication}<br/>
		///			&amp;amp;filter[ucdIndications][]={ucdIndication}<br/>
		///			&amp;amp;filter[packId]={packId}<br/>
		///			&amp;amp;filter[ucdIds]={ucdId}<br/>
		///			&amp;amp;filter[ucdCodes][]={ucdCode}<br/>
		///			&amp;amp;filter[ucdCodes][]={ucdCode}<br/>
		///			&amp;amp;filter[ucdCodeText]={ucdCode}<br/>
		///			&amp;amp;filter[chemicalSubstanceId]={chemicalSubstanceId}<br/>
		///			&amp;amp;filter[atc7Id]={atc7Id} <pre><code>
		///			&amp;amp;filter[pharmacotherapeuticClassIds][]={pharmacotherapeuticClassId}<br/>
		///			&amp;amp;filter[pharmacotherapeuticClassIds][]={pharmacotherapeuticClassId}<br/>
		///			&amp;amp;filter[productRangeIds][]={productRangeId}<br/>
		///			&amp;amp;filter[productRangeIds][]={productRangeId}<br/>
		///			&amp;amp;filter[pharmaceuticalFormNameInSpecies][]={pharmaceuticalFormNameInSpecies}<br/>
		///			&amp;amp;filter[pharmaceuticalFormNameInSpecies][]={pharmaceuticalFormNameInSpecies}<br/>
		///			&amp;amp;filter[targetSpecies][]={targetSpecies}<br/>
		///			&amp;amp;filter[targetSpecies][]={targetSpecies}<br/>
		///			&amp;amp;marketStatuses[]={marketStatus}&amp;amp;marketStatuses[]={marketStatus} <br/>
		///			&amp;amp;page[number]=1<br/>
		///			&amp;amp;page[size]=10<br/>
		/// </code></pre>
		/// </summary>
		/// <param name="ucdApiFilter">Filter on UCDs</param>
		/// <param name="marketStatuses">Market statuses</param>
		/// <param name="pageNumber">The page number (default = 1)</param>
		/// <param name="pageSize">The number of element (product) per page (default = 100)</param>
		/// <returns>A paged list of UCDs</returns>
		public PagedResultUcd GetAllUcds(UcdApiFilter ucdApiFilter, IEnumerable<MarketStatus> marketStatuses, int pageNumber, int pageSize)
		{
			int instance;
			// The paging values are passed through unchanged, with no range check made here.
			MarketStatus[] parammarketStatuses = new List<MarketStatus>(marketStatuses).ToArray();
			instance = UcdService_getAllUcds(vapi, ucdApiFilter, parammarketStatuses, parammarketStatuses.Length, pageNumber, pageSize);
			if (instance != 0) return new PagedResultUcd(instance);
			else return null;
		}

		/// <summary>
		/// Get UCD posology units and items concentrations by UCD ids<br/>
		///<br/>
		/// Call :<br/>
		///		POST /ucds/posologyunits_usepdc_parameter_concentration/get_list<br/>
		///		--data &amp;quot;ucdIds[]={ucdId}&amp;amp;ucdIds[]={ucdId} <pre><code>...&amp;amp;ucdIds[]={ucdId}&amp;quot;
		///</code></pre>
		/// </summary>
		/// <param name="ucdIds">An array of UCD id</param>
		/// <returns>A list of UCD posology unit</returns>
		public UcdPosologyUnitsAndItemsConcentrationsList GetUcdsPosologyUnitsAndItemsConcentrationsByUcdIds(IEnumerable<int> ucdIds)
		{
			int instance;
			// An empty id sequence still reaches the native call, with a count of 0.
			int[] paramucdIds = new List<int>(ucdIds).ToArray();
			instance = UcdService_getUcdsPosologyUnitsAndItemsConcentrationsByUcdIds(vapi, paramucdIds, paramucdIds.Length);
			if (instance != 0) return new UcdPosologyUnitsAndItemsConcentrationsList(instance);
			else return null;
		}

		/// <summary>
		/// Search UCD by code<br/>
		///<br/>
		/// Call :<br/>
		///	GET /ucd/get_by_codes?[ucdCode1]=[name]
		/// </summary>
		/// <param name="code">ucd code</param>
		/// <returns>An Ucd</returns>
		public Ucd SearchByCode(string code)
		{
			// The code is marshalled as an ANSI string; a null code is passed through as a null
			// pointer.
			int instance = UcdService_searchByCode(vapi, code);
			if (instance != 0) return new Ucd(instance);
			else return null;
		}

		/// <summary>
		/// Search ucd by codes<br/>
		///<br/>
		/// Call :<br/>
		///		POST /ucd/get_by_codes<br/>
		///		--data &amp;quot;codes[]=ucdCode1&amp;amp;codes[]=ucdCode2&amp;amp ...&amp;quot;
		/// </summary>
		/// <param name="codes">ucd code list</param>
		/// <returns>A UCD list</returns>
		public UcdList SearchByCodes(IEnumerable<string> codes)
		{
			int instance;
			// Copying the strings into an array fixes the count passed with them, so two codes
			// give a count of 2.
			string[] paramcodes = new List<string>(codes).ToArray();
			instance = UcdService_searchByCodes(vapi, paramcodes, paramcodes.Length);
			if (instance != 0) return new UcdList(instance);
			else return null;
		}

		/// <summary>
		/// Search UCD by common name<br/>
		///<br/>
		/// Call :<br/>
		///		GET /ucd?filter[group]=[commonNameGroupId]
		/// </summary>
		/// <param name="commonNameGroupId">Group of prescription name id</param>
		/// <returns>A UCD list</returns>
		public UcdList SearchByCommonNameGroupId(int commonNameGroupId)
		{
			// Single-key lookups like this one share the same rule: a zero handle becomes null,
			// and any other value is wrapped.
			int instance = UcdService_searchByCommonNameGroupId(vapi, commonNameGroupId);
			if (instance != 0) return new UcdList(instance);
			else return null;
		}

		/// <summary>
		/// Search UCD by Company<br/>
		///<br/>
		/// Call :<br/>
		///		GET /ucd?filter[companyId]=[companyId]
		/// </summary>
		/// <param name="companyId">Company ID</param>
		/// <returns>A UCD list</returns>
		public UcdList SearchByCompanyId(int companyId)
		{
			int instance = UcdService_searchByCompanyId(vapi, companyId);
			if (instance != 0) return new UcdList(instance);
			else return null;
		}

		/// <summary>
		/// Search UCD by company<br/>
		///<br/>
		/// Call :<br/>
		///		GET /ucd?filter[companyId]=[companyId]&amp;amp;filter[companyType]=[type='prescribed'|'administrative']
		/// </summary>
		/// <param name="companyId">Company ID</param>
		/// <param name="type">Company type</param>
		/// <returns>A UCD list</returns>
		public UcdList SearchByCompanyIdAndType(int companyId, CompanyType type)
		{
			int instance = UcdService_searchByCompanyIdAndType(vapi, companyId, type);
			if (instance != 0) return new UcdList(instance);
			else return null;
		}

		/// <summary>
		/// Search UCD by ID<br/>
		///<br/>
		/// Call :<br/>
		///		GET /ucd?filter[ucdIds]=[ucdId]
		/// </summary>
		/// <param name="ucdId">Ucd ID</param>
		/// <returns>An ucd</returns>
		public Ucd SearchById(int ucdId)
		{
			// Returns a single Ucd rather than a list, so at most one match reaches the caller.
			int instance = UcdService_searchById(vapi, ucdId);
			if (instance != 0) return new Ucd(instance);
			else return null;
		}

		/// <summary>
		/// Search ucd by id<br/>
		///<br/>
		/// Call :<br/>
		///		POST /ucd/get_by_ids<br/>
		///		--data &amp;quot;ucdIds[]={ucdId1}&amp;quot;
		/// </summary>
		/// <param name="ucdIds">ucd ids</param>
		/// <returns>A UCD list</returns>
		public UcdList SearchByIds(IEnumerable<int> ucdIds)
		{
			int instance;
			// The order of the ids is kept as enumerated when copied into the array.
			int[] paramucdIds = new List<int>(ucdIds).ToArray();
			instance = UcdService_searchByIds(vapi, paramucdIds, paramucdIds.Length);
			if (instance != 0) return new UcdList(instance);
			else return null;
		}

		/// <summary>
		/// Search UCD by name<br/>
		///<br/>
		/// Call :<br/>
		///		GET /ucd?name=[name]
		/// </summary>
		/// <param name="name">ucd name</param>
		/// <returns>A UCD list</returns>
		public UcdList SearchByName(string name)
		{
			int instance = UcdService_searchByName(vapi, name);
			if (instance != 0) return new UcdList(instance);
			else return null;
		}

		/// <summary>
		/// Search ucds by name in paged result<br/>
		///<br/>
		/// Call :<br/>
		///		GET /ucd?name=[name]<br/>
		///			&amp;amp;marketStatuses[]={marketStatus}&amp;amp;marketStatuses[]={marketStatus}<br/>
		///			&amp;amp;page[number]=1<br/>
		///			&amp;amp;page[size]=10<br/>
		/// </summary>
		/// <param name="name">ucd name</param>
		/// <param name="marketStatuses">Market status</param>
		/// <param name="pageNumber">The page number (default = 1)</param>
		/// <param name="pageSize">The number of element per page (default = 100)</param>
		/// <returns>An Ucd in paged result</returns>
		public PagedResultUcd SearchByNameWithPagedResult(string name, IEnumerable<MarketStatus> marketStatuses, int pageNumber, int pageSize)
		{
			int instance;
			// Status values are marshalled using the enum's underlying integer values.
			MarketStatus[] parammarketStatuses = new List<MarketStatus>(marketStatuses).ToArray();
			instance = UcdService_searchByNameWithPagedResult(vapi, name, parammarketStatuses, parammarketStatuses.Length, pageNumber, pageSize);
			if (instance != 0) return new PagedResultUcd(instance);
			else return null;
		}

		/// <summary>
		/// Search UCD by packId<br/>
		///<br/>
		/// Call :<br/>
		///		GET /ucd?filter[packId]=[packId]
		/// </summary>
		/// <param name="packId">Professional pack</param>
		/// <returns>An Ucd</returns>
		public Ucd SearchByPackId(int packId)
		{
			// Returns a single Ucd for the pack, wrapped only when the handle is nonzero.
			int instance = UcdService_searchByPackId(vapi, packId);
			if (instance != 0) return new Ucd(instance);
			else return null;
		}

		/// <summary>
		/// Search UCD by ProductId<br/>
		///<br/>
		/// Call :<br/>
		///		GET /ucd?filter[productRangeIds][]=[productRangeId]
		/// </summary>
		/// <param name="productId">Product ID</param>
		/// <returns>A UCD list</returns>
		public UcdList SearchByProductId(int productId)
		{
			// Calls the product-id entry point; the range-based query has its own method below.
			int instance = UcdService_searchByProductId(vapi, productId);
			if (instance != 0) return new UcdList(instance);
			else return null;
		}

		/// <summary>
		/// Search UCDs by product range ids<br/>
		///<br/>
		/// Call :<br/>
		///		POST /ucd/get_by_productrangeids<br/>
		///		--data &amp;quot;productranges[]=productRangeId1&amp;amp;productRangeIds[]=productRangeId2&amp;amp;...&amp;quot;
		/// </summary>
		/// <param name="productRangeIds">An array of productRange id</param>
		/// <returns>A product range - ucd list</returns>
		public ProductRangeUcdCoupleList SearchByProductRangeIds(IEnumerable<int> productRangeIds)
		{
			int instance;
			// The result pairs each product range with its UCDs, so it is wrapped in a couple list
			// rather than a UcdList.
			int[] paramproductRangeIds = new List<int>(productRangeIds).ToArray();
			instance = UcdService_searchByProductRangeIds(vapi, paramproductRangeIds, paramproductRangeIds.Length);
			if (instance != 0) return new ProductRangeUcdCoupleList(instance);
			else return null;
		}

		/// <summary>
		/// Get new available UCDs from last updating on the DALVEREX server<br/>
		///<br/>
		/// Call :<br/>
		///		GET /ucd_has_been_newly_available
		/// </summary>
		/// <returns>A UCD list</returns>
		public UcdList SearchNewlyAvailableUcds()
		{
			// Takes no arguments apart from the session, so the native side decides which UCDs
			// count as newly available.
			int instance = UcdService_searchNewlyAvailableUcds(vapi);
			if (instance != 0) return new UcdList(instance);
			else return null;
		}

		/// <summary>
		/// Search Ucd indicators by ucdIds<br/>
		///<br/>
		/// Call :<br/>
		///		POST /ucd/get_indicators<br/>
		///		--data &amp;quot;ucdIds[]=ucdId1&amp;amp;ucdIds[]=ucdId2&amp;amp;ucdIds[]=ucdId3&amp;quot;
		/// </summary>
		/// <param name="ucdIds">UcdId list</param>
		/// <returns>A list of Ucd indicators</returns>
		public UcdIndicatorsList SearchUcdIndicatorsByUcdIds(IEnumerable<int> ucdIds)
		{
			int instance;
			// Ids are copied once so that the array and the count passed with it cannot disagree.
			int[] paramucdIds = new List<int>(ucdIds).ToArray();
			instance = UcdService_searchUcdIndicatorsByUcdIds(vapi, paramucdIds, paramucdIds.Length);
			if (instance != 0) return new UcdIndicatorsList(instance);
			else return null;
		}

	}

}
