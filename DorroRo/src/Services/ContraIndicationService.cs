/*
 * Forwards contra-indication searches to dorroro.dll using a native handle stored by GetInstance.
 * Each non-zero result pointer is wrapped in the matching list or item type, and null is returned
 * when native code yields 0. Id sequences are copied into arrays and passed with their lengths.
 * Birth dates are sent by reference as whole seconds since the Unix epoch. GetInstance must run
 * before any search, because every call passes vapi.
 */
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System;

using DorroRo.Domain;

namespace DorroRo.Services
{
	public class ContraIndicationService : AbstractDalverexService<ContraIndicationService>
	{
		/// <summary>
		/// Native handle passed as the first argument of every search; it stays 0 until GetInstance
		/// sets it.
		/// </summary>
		private int vapi;
		#region DLLImports
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchByCim10Id(int vapi, int cim10Id);
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchByCommonNameGroupId(int vapi, int commonNameGroupId);
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchByCommonNameGroupIdAndCim10Ids(int vapi, int commonNameGroupId, int[] cim10Ids, int ncim10Ids);
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchByCommonNameGroupIdAndCim10IdsWithChildren(int vapi, int commonNameGroupId, int[] cim10Ids, int ncim10Ids);
		/// <summary>
		/// The birth date is a long passed by reference, so native code receives the address of a
		/// seconds-since-epoch value rather than the value itself.
		/// </summary>
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchByCommonNameGroupIdAndEpp(int vapi, int commonNameGroupId, ref long dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchByCommonNameGroupIdsAndEpp(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, ref long dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchById(int vapi, int contraIndicationId);
		/// <summary>
		/// LPStr marshals the name as a null-terminated ANSI copy for the call.
		/// </summary>
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchByProductId(int vapi, int productId);
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchByProductsIdsAndEpp(int vapi, int[] productIds, int nproductIds, ref long dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchBySfmgId(int vapi, int sfmgId);
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchContraIndicationCim10CoupleAndChildrenByIds(int vapi, int[] productIds, int nproductIds, int[] cim10Ids, int ncim10Ids);
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchContraIndicationCim10CoupleByIds(int vapi, int[] productIds, int nproductIds, int[] cim10Ids, int ncim10Ids);
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchContraIndicationEPPCoupleByIds(int vapi, int[] productIds, int nproductIds, ref long dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);
		[DllImport("dorroro.dll")]
		private static extern int ContraIndicationService_searchContraIndicationProductCoupleById(int vapi, int productId);
		#endregion
		#region internal
		internal override ContraIndicationService GetInstance(int vapi)
		{
			// Stores the handle on this instance and returns the same object, so a later call
			// replaces the handle for all following searches.
			this.vapi = vapi;
			return this;
		}
		#endregion
		#region public
		public ContraIndicationList SearchByCim10Id(int cim10Id)
		{
			int value = ContraIndicationService_searchByCim10Id(vapi, cim10Id);
			// Zero signals no result and is reported as null, so callers check for null before
			// iterating.
			if (value != 0) return new ContraIndicationList(value);
			else return null;
		}
	
		public CommonNameGroupContraIndicationList SearchByCommonNameGroupId(int commonNameGroupId)
		{
			int value = ContraIndicationService_searchByCommonNameGroupId(vapi, commonNameGroupId);
			// Any non-zero pointer is wrapped as a CommonNameGroupContraIndicationList.
			if (value != 0) return new CommonNameGroupContraIndicationList(value);
			else return null;
		}
	
		public CommonNameGroupContraIndicationCim10List SearchByCommonNameGroupIdAndCim10Ids(int commonNameGroupId, IEnumerable<int> cim10Ids)
		{
			int value;
			// Copying through List enumerates the sequence once. A null sequence throws from the
			// List constructor, and an empty one sends a zero-length array with a count of 0.
			int[] array_cim10Ids = new List<int>(cim10Ids).ToArray();
			// The count travels separately because the int array reaches native code as a pointer
			// to its first element, which carries no length.
			value = ContraIndicationService_searchByCommonNameGroupIdAndCim10Ids(vapi, commonNameGroupId, array_cim10Ids, array_cim10Ids.Length);
			if (value != 0) return new CommonNameGroupContraIndicationCim10List(value);
			else return null;
		}
	
		public CommonNameGroupContraIndicationCim10List SearchByCommonNameGroupIdAndCim10IdsWithChildren(int commonNameGroupId, IEnumerable<int> cim10Ids)
		{
			int value;
			int[] array_cim10Ids = new List<int>(cim10Ids).ToArray();
			// Same array and count handling as the call above; only the native entry point
			// differs.
			value = ContraIndicationService_searchByCommonNameGroupIdAndCim10IdsWithChildren(vapi, commonNameGroupId, array_cim10Ids, array_cim10Ids.Length);
			if (value != 0) return new CommonNameGroupContraIndicationCim10List(value);
			else return null;
		}
	
		public CommonNameGroupContraIndicationEppList SearchByCommonNameGroupIdAndEpp(int commonNameGroupId, DateTime dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender)
		{
			int value;
			// Subtracting the UTC epoch gives the offset in seconds, and the cast truncates it
			// toward zero. For example, 2 January 1970 00:00:00 gives 86400, and a date in 1969
			// gives a negative value. DateTime subtraction compares ticks without regard to Kind,
			// so a local time is sent as if it were UTC.
			long long_dateOfBirth = (long)(dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
			value = ContraIndicationService_searchByCommonNameGroupIdAndEpp(vapi, commonNameGroupId, ref long_dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
			if (value != 0) return new CommonNameGroupContraIndicationEppList(value);
			else return null;
		}
	
		public CommonNameGroupContraIndicationEppList SearchByCommonNameGroupIdsAndEpp(IEnumerable<int> commonNameGroupIds, DateTime dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender)
		{
			int value;
			int[] array_commonNameGroupIds = new List<int>(commonNameGroupIds).ToArray();
			// Converted after the id array is built, with the same epoch rule as in
			// SearchByCommonNameGroupIdAndEpp.
			long long_dateOfBirth = (long)(dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
			value = ContraIndicationService_searchByCommonNameGroupIdsAndEpp(vapi, array_commonNameGroupIds, array_commonNameGroupIds.Length, ref long_dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
			if (value != 0) return new CommonNameGroupContraIndicationEppList(value);
			else return null;
		}
	
		public ContraIndication SearchById(int contraIndicationId)
		{
			int value = ContraIndicationService_searchById(vapi, contraIndicationId);
			// Returns a single item wrapped in ContraIndication, or null when native code returns
			// 0.
			if (value != 0) return new ContraIndication(value);
			else return null;
		}
	
		public ContraIndicationList SearchByName(string name)
		{
			// A null name is marshaled as a null pointer.
			int value = ContraIndicationService_searchByName(vapi, name);
			if (value != 0) return new ContraIndicationList(value);
			else return null;
		}
	
		public ContraIndicationProductCoupleList SearchByProductId(int productId)
		{
			int value = ContraIndicationService_searchByProductId(vapi, productId);
			// Returns the same list type as SearchContraIndicationProductCoupleById, which takes
			// the same argument.
			if (value != 0) return new ContraIndicationProductCoupleList(value);
			else return null;
		}
	
		public ProductContraIndicationEppList SearchByProductsIdsAndEpp(IEnumerable<int> productIds, DateTime dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender)
		{
			int value;
			int[] array_productIds = new List<int>(productIds).ToArray();
			// Uses the same seconds-since-epoch conversion as the other Epp searches; for example,
			// 1 January 1970 00:01:00 becomes 60.
			long long_dateOfBirth = (long)(dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
			value = ContraIndicationService_searchByProductsIdsAndEpp(vapi, array_productIds, array_productIds.Length, ref long_dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
			if (value != 0) return new ProductContraIndicationEppList(value);
			else return null;
		}
	
		public ContraIndicationList SearchBySfmgId(int sfmgId)
		{
			int value = ContraIndicationService_searchBySfmgId(vapi, sfmgId);
			// Like SearchByCim10Id, a zero result yields null rather than an empty list.
			if (value != 0) return new ContraIndicationList(value);
			else return null;
		}
	
		public ContraIndicationCim10CoupleList SearchContraIndicationCim10CoupleAndChildrenByIds(IEnumerable<int> productIds, IEnumerable<int> cim10Ids)
		{
			int value;
			int[] array_productIds = new List<int>(productIds).ToArray();
			int[] array_cim10Ids = new List<int>(cim10Ids).ToArray();
			// Both arrays are sent with their own lengths, and an empty sequence gives that side a
			// zero-length array and a count of 0.
			value = ContraIndicationService_searchContraIndicationCim10CoupleAndChildrenByIds(vapi, array_productIds, array_productIds.Length, array_cim10Ids, array_cim10Ids.Length);
			if (value != 0) return new ContraIndicationCim10CoupleList(value);
			else return null;
		}
	
		public ContraIndicationCim10CoupleList SearchContraIndicationCim10CoupleByIds(IEnumerable<int> productIds, IEnumerable<int> cim10Ids)
		{
			int value;
			int[] array_productIds = new List<int>(productIds).ToArray();
			int[] array_cim10Ids = new List<int>(cim10Ids).ToArray();
			// Takes the same arguments as SearchContraIndicationCim10CoupleAndChildrenByIds; only
			// the native entry point differs.
			value = ContraIndicationService_searchContraIndicationCim10CoupleByIds(vapi, array_productIds, array_productIds.Length, array_cim10Ids, array_cim10Ids.Length);
			if (value != 0) return new ContraIndicationCim10CoupleList(value);
			else return null;
		}
	
		public ContraIndicationEPPCoupleList SearchContraIndicationEPPCoupleByIds(IEnumerable<int> productIds, DateTime dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender)
		{
			int value;
			int[] array_productIds = new List<int>(productIds).ToArray();
			long long_dateOfBirth = (long)(dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
			// The weight and remaining patient values go to native code as given; only the date is
			// converted.
			value = ContraIndicationService_searchContraIndicationEPPCoupleByIds(vapi, array_productIds, array_productIds.Length, ref long_dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
			if (value != 0) return new ContraIndicationEPPCoupleList(value);
			else return null;
		}
	
		public ContraIndicationProductCoupleList SearchContraIndicationProductCoupleById(int productId)
		{
			int value = ContraIndicationService_searchContraIndicationProductCoupleById(vapi, productId);
			if (value != 0) return new ContraIndicationProductCoupleList(value);
			else return null;
		}
		#endregion
	}
}
