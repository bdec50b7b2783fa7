/*
 * Runs precaution searches in the native library and wraps each result handle in a domain object
 * or list. GetInstance stores the library handle in vapi, and every search passes it first, so
 * GetInstance has to run before any search. Each search turns its id sequences into int arrays
 * sent with their lengths and turns the birth date into whole seconds since the Unix epoch. A zero
 * result handle always becomes null, so callers must check for null rather than expect an empty
 * list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Services
{
    public class PrecautionService : AbstractDalverexService<PrecautionService>
    {
        /// <summary>
        /// Library handle shared by every search; it stays 0 until GetInstance sets it.
        /// </summary>
        private int vapi = 0;

        [DllImport("dorroro.dll")]
		private extern static int PrecautionService_searchByCommonNameGroupId(int vapi, int commonNameGroupId);

		[DllImport("dorroro.dll")]
		private extern static int PrecautionService_searchByCommonNameGroupIdAndCim10Ids(int vapi, int commonNameGroupId, int[] cim10Ids, int ncim10Ids);

		[DllImport("dorroro.dll")]
		private extern static int PrecautionService_searchByCommonNameGroupIdAndCim10IdsWithChildren(int vapi, int commonNameGroupId, int[] cim10Ids, int ncim10Ids);

		/// <summary>
		/// The three patient-profile externs take the birth date as seconds passed by reference,
		/// followed by weight, breastfeeding state, weeks of amenorrhoea, creatinine clearance and
		/// gender, in that exact order.
		/// </summary>
		[DllImport("dorroro.dll")]
		private extern static int PrecautionService_searchByCommonNameGroupIdAndEpp(int vapi, int commonNameGroupId, ref long dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);

		[DllImport("dorroro.dll")]
		private extern static int PrecautionService_searchByCommonNameGroupIdsAndEpp(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, ref long dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);

		[DllImport("dorroro.dll")]
		private extern static int PrecautionService_searchById(int vapi, int id);

		/// <summary>
		/// The name is marshalled as a null-terminated ANSI string, so characters outside the
		/// current code page may not reach the library intact.
		/// </summary>
		[DllImport("dorroro.dll")]
		private extern static int PrecautionService_searchByName(int vapi,  [MarshalAs(UnmanagedType.LPStr)] string name);

        [DllImport("dorroro.dll")]
		private extern static int PrecautionService_searchByProductId(int vapi, int productId);

		[DllImport("dorroro.dll")]
		private extern static int PrecautionService_searchByProductIdsAndEpp(int vapi, int[] productIds, int nproductIds, ref long dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);

		[DllImport("dorroro.dll")]
		private extern static int PrecautionService_searchPrecautionCim10CoupleAndChildrenByIds(int vapi, int[] productIds, int nproductIds, int[] cim10Ids, int ncim10Ids);

		[DllImport("dorroro.dll")]
		private extern static int PrecautionService_searchPrecautionCim10CoupleByIds(int vapi, int[] productIds, int nproductIds, int[] cim10Ids, int ncim10Ids);

		[DllImport("dorroro.dll")]
		private extern static int PrecautionService_searchPrecautionEPPCoupleByIds(int vapi, int[] productIds, int nproductIds, ref long dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);


		/// <summary>
		/// Records the handle and returns this same object rather than a new one, so a later call
		/// replaces the handle for every caller holding this service.
		/// </summary>
		internal override PrecautionService GetInstance(int vapi) {
			this.vapi = vapi;
			return this;
		}

		/// <summary>
		/// <para>recherche la liste de précaution par groupe nom commun à partir d'un identifiant</para>
		/// </summary>
		public CommonNameGroupPrecautionList SearchByCommonNameGroupId(int commonNameGroupId) {
			int pointer = PrecautionService_searchByCommonNameGroupId(vapi, commonNameGroupId);

			if (pointer != 0) {
				return new CommonNameGroupPrecautionList(pointer);
			}

			return null;
		}

		/// <summary>
		/// <para>recherche la liste de précaution par groupe nom commun et pathologie à partir de leurs identifiants</para>
		/// </summary>
		public CommonNameGroupPrecautionCim10List SearchByCommonNameGroupIdAndCim10Ids(int commonNameGroupId, IEnumerable<int> cim10Ids) {
			int pointer;
			// Copies the sequence into an array, which the native side reads as a pointer together
			// with the count; a null sequence throws ArgumentNullException here, and an empty one
			// sends length 0.
			int[] _cim10Ids = new List<int>(cim10Ids).ToArray();

			// The array length goes with the array because the native side cannot find where a
			// bare int array ends.
			pointer = PrecautionService_searchByCommonNameGroupIdAndCim10Ids(vapi, commonNameGroupId, _cim10Ids, _cim10Ids.Length);
			if (pointer != 0) {
				return new CommonNameGroupPrecautionCim10List(pointer);
			}

			return null;
		}

		/// <summary>
		/// <para>recherche la liste de précaution par groupe nom commun et pathologie et ses enfants à partir de leurs identifiants</para>
		/// </summary>
		public CommonNameGroupPrecautionCim10List SearchByCommonNameGroupIdAndCim10IdsWithChildren(int commonNameGroupId, IEnumerable<int> cim10Ids) {
			int pointer;
			int[] _cim10Ids = new List<int>(cim10Ids).ToArray();

			// Same call shape as the search above, except that the library is also asked to match
			// child pathologies of the given ids.
			pointer = PrecautionService_searchByCommonNameGroupIdAndCim10IdsWithChildren(vapi, commonNameGroupId, _cim10Ids, _cim10Ids.Length);
			if (pointer != 0) {
				return new CommonNameGroupPrecautionCim10List(pointer);
			}

			return null;
		}

		/// <summary>
		/// <para>recherche la liste des précaution avec EPP par groupe nom commun</para>
		/// </summary>
		public CommonNameGroupPrecautionEppList SearchByCommonNameGroupIdAndEpp(int commonNameGroupId, DateTime dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender) {
			int pointer;
			// Whole seconds since 1970-01-01: a birth date of 1970-01-02 gives 86400, and the long
			// cast truncates toward zero, so 1.9 s becomes 1. DateTime subtraction ignores Kind,
			// so a local-time value is counted as if it were UTC.
			long _dateOfBirth = (long)(dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;

			// The seconds travel by reference, so the library gets the address of this local long
			// rather than its value.
			pointer = PrecautionService_searchByCommonNameGroupIdAndEpp(vapi, commonNameGroupId, ref _dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
			if (pointer != 0) {
				return new CommonNameGroupPrecautionEppList(pointer);
			}

			return null;
		}

		/// <summary>
		/// <para>recherche la liste des précaution avec EPP par groupe nom commun</para>
		/// </summary>
		public CommonNameGroupPrecautionEppList SearchByCommonNameGroupIdsAndEpp(IEnumerable<int> commonNameGroupIds, DateTime dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender) {
			int pointer;
			// Several group ids are flattened into one array and sent with its count, next to the
			// same epoch-second birth date as the single-group search.
			int[] _commonNameGroupIds = new List<int>(commonNameGroupIds).ToArray();
			long _dateOfBirth = (long)(dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;

			pointer = PrecautionService_searchByCommonNameGroupIdsAndEpp(vapi, _commonNameGroupIds, _commonNameGroupIds.Length, ref _dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
			if (pointer != 0) {
				return new CommonNameGroupPrecautionEppList(pointer);
			}

			return null;
		}
		
		/// <summary>
		/// <para>recherche une précaution à partir de son id</para>
		/// </summary>
		public Precaution SearchById(int id) {
			// Zero means no precaution was found for this id, and the method then returns null.
			int pointer = PrecautionService_searchById(vapi, id);

			if (pointer != 0) {
				return new Precaution(pointer);
			}

			return null;
		}

		/// <summary>
		/// <para>recherche la liste des précautions par son nom</para>
		/// </summary>
		public PrecautionList SearchByName(string name) {
			// A zero handle means the library returned no list, and the method then returns null
			// rather than an empty PrecautionList.
			int pointer = PrecautionService_searchByName(vapi, name);

			if (pointer != 0) {
				return new PrecautionList(pointer);
			}

			return null;
		}

        /// <summary>
        /// <para>recherche la liste des précautions par le produit associé</para>
        /// </summary>
        public PrecautionList SearchByProductId(int productId) 
        {
           // Searches by one product id; the result is the same PrecautionList type that the name
           // search returns.
           int pointer = PrecautionService_searchByProductId(vapi, productId);

            if (pointer != 0) 
            {
                return new PrecautionList(pointer);
            }

            return null;

        }


		/// <summary>
		/// <para>recherche les précautions par produits et de l'epp indiqué</para>
		/// </summary>
		public ProductPrecautionEppList SearchByProductIdsAndEpp(IEnumerable<int> productIds, DateTime dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender) {
			int pointer;
			// Product ids are copied into an array whose length goes with it, and the birth date
			// is converted on the next line exactly as in the other profile searches.
			int[] _productIds = new List<int>(productIds).ToArray();
			long _dateOfBirth = (long)(dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;

			// The result type holds products with their precautions and sub-populations, unlike
			// the PrecautionEPPCoupleList returned by the couple search below, which uses the same
			// arguments.
			pointer = PrecautionService_searchByProductIdsAndEpp(vapi, _productIds, _productIds.Length, ref _dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
			if (pointer != 0) {
				return new ProductPrecautionEppList(pointer);
			}

			return null;
		}

		/// <summary>
		/// <para>recherche les couples de précaution par produits et sous population avec les enfants des pathologies indiquées</para>
		/// </summary>
		public PrecautionCim10CoupleList SearchPrecautionCim10CoupleAndChildrenByIds(IEnumerable<int> productIds, IEnumerable<int> cim10Ids) {
			int pointer;
			// Both sequences are copied separately, and each array is sent with its own length, so
			// products and pathologies may differ in count.
			int[] _productIds = new List<int>(productIds).ToArray();
			int[] _cim10Ids = new List<int>(cim10Ids).ToArray();

			// Unlike SearchPrecautionCim10CoupleByIds, this call also asks the library to match
			// child pathologies of the given ids.
			pointer = PrecautionService_searchPrecautionCim10CoupleAndChildrenByIds(vapi, _productIds, _productIds.Length, _cim10Ids, _cim10Ids.Length);
			if (pointer != 0) {
				return new PrecautionCim10CoupleList(pointer);
			}

			return null;
		}

		/// <summary>
		/// <para>recherche les couples de précautions et pathologie</para>
		/// </summary>
		public PrecautionCim10CoupleList SearchPrecautionCim10CoupleByIds(IEnumerable<int> productIds, IEnumerable<int> cim10Ids) {
			int pointer;
			int[] _productIds = new List<int>(productIds).ToArray();
			int[] _cim10Ids = new List<int>(cim10Ids).ToArray();

			// The arguments match the search above, but this native entry point is not asked to
			// include child pathologies.
			pointer = PrecautionService_searchPrecautionCim10CoupleByIds(vapi, _productIds, _productIds.Length, _cim10Ids, _cim10Ids.Length);
			if (pointer != 0) {
				return new PrecautionCim10CoupleList(pointer);
			}

			return null;
		}

		/// <summary>
		/// <para>recherche les couples de précaution et d'epp par produits et caractéristique d'epp</para>
		/// </summary>
		public PrecautionEPPCoupleList SearchPrecautionEPPCoupleByIds(IEnumerable<int> productIds, DateTime dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender) {
			int pointer;
			int[] _productIds = new List<int>(productIds).ToArray();
			// The birth date is converted to truncated whole epoch seconds, as in the other
			// profile searches.
			long _dateOfBirth = (long)(dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;

			// The profile fields follow the products array in the order the native signature
			// expects, and the date again goes by reference.
			pointer = PrecautionService_searchPrecautionEPPCoupleByIds(vapi, _productIds, _productIds.Length, ref _dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
			if (pointer != 0) {
				return new PrecautionEPPCoupleList(pointer);
			}

			return null;
		}
    }
}
