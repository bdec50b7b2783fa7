/*
 * Runs native redundant-interaction searches and wraps their results. GetInstance stores the vapi
 * handle and returns the same service object. Each search copies its id collection into an int
 * array and passes the array, its length and the stored vapi to dorroro.dll. A non-zero result
 * becomes a list of either product couples or common-name-group couples, and a 0 result gives
 * null.
 */
using System.Runtime.InteropServices;
using System.Collections.Generic;

namespace DorroRo.Services
{
	public class RedundantInteractionService: AbstractDalverexService<RedundantInteractionService>
    {
        /// <summary>
        /// Set only by GetInstance; until then native calls receive 0.
        /// </summary>
        private int vapi;

        [DllImport ("dorroro.dll")]
        extern static int RedundantInteractionService_searchRedundantInteraction(int vapi, int[] productIds, int nproductIds);
        
        [DllImport ("dorroro.dll")]
        extern static int RedundantInteractionService_searchRedundantInteractionByCommonNameGroupIds(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds);
        
        [DllImport ("dorroro.dll")]
        extern static int RedundantInteractionService_searchRedundantInteractionByProductIds(int vapi, int[] productIds, int nproductIds);
	
		/// <summary>
		/// Replaces the stored handle and returns this object rather than a new one.
		/// </summary>
		internal override RedundantInteractionService GetInstance(int vapi) 
		{
			this.vapi = vapi;
			return this;
		}

        public DorroRo.Domain.RedundantInteractionCoupleList SearchRedundantInteraction (IEnumerable<int> productIds)
        {
            int r;
            // Materialises the sequence once: for ids {5, 9} the native call gets a two-element
            // array and 2. A null sequence throws ArgumentNullException here.
            int[] productIdsArr = new List<int>(productIds).ToArray();
            r = RedundantInteractionService_searchRedundantInteraction(vapi, productIdsArr, productIdsArr.Length);
            if (r != 0) {
                return new DorroRo.Domain.RedundantInteractionCoupleList(r);
            }
            else return null;
        }
        	
        /// <summary>
        /// Follows the same pattern, but the ids are common name groups and the result list holds
        /// common-name-group couples.
        /// </summary>
        public DorroRo.Domain.RedundantInteractionCommonNameGroupCoupleList SearchRedundantInteractionByCommonNameGroupIds (IEnumerable<int> commonNameGroupIds)
        {
            int r;
            int[] commonNameGroupIdsArr = new List<int>(commonNameGroupIds).ToArray();
            r = RedundantInteractionService_searchRedundantInteractionByCommonNameGroupIds(vapi, commonNameGroupIdsArr, commonNameGroupIdsArr.Length);
            if (r != 0) {
                return new DorroRo.Domain.RedundantInteractionCommonNameGroupCoupleList(r);
            }
            else return null;
        }
        	
        /// <summary>
        /// Calls a different native entry point from SearchRedundantInteraction, with the same
        /// arguments and the same result list type.
        /// </summary>
        public DorroRo.Domain.RedundantInteractionCoupleList SearchRedundantInteractionByProductIds (IEnumerable<int> productIds)
        {
            int r;
            int[] productIdsArr = new List<int>(productIds).ToArray();
            r = RedundantInteractionService_searchRedundantInteractionByProductIds(vapi, productIdsArr, productIdsArr.Length);
            if (r != 0) {
                return new DorroRo.Domain.RedundantInteractionCoupleList(r);
            }
            else return null;
        }
    }
}
