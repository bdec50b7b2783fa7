/*
 * Looks up indication groups in dorroro.dll by various codes, names or product ids, and scores
 * groups for a set of products. GetInstance stores the library session handle on this same
 * instance and returns it; every later call passes that handle as its first argument. Each method
 * turns a zero result into null and otherwise wraps the returned handle in a domain object that
 * then owns it.
 */
using System.Collections.Generic;
using System.Linq;

using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class IndicationGroupService : AbstractDalverexService<IndicationGroupService>
    {
        [DllImport ("dorroro.dll")]
        private static extern int IndicationGroupService_postIndexingHealthTerminologyByProductIds (int vapi, int[] productIds, int nproductIds);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationGroupService_searchByCim10Id (int vapi, int cim10Id);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationGroupService_searchByCispId (int vapi, int cispId);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationGroupService_searchByCommonNameGroupId (int vapi, int commonNameGroupId);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationGroupService_searchById (int vapi, int indicationGroupId);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationGroupService_searchByIndicationId (int vapi, int indicationId);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationGroupService_searchByName (int vapi, [MarshalAs (UnmanagedType.LPStr)]string name);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationGroupService_searchByProductId (int vapi, int productId);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationGroupService_searchBySfmgId (int vapi, int sfmgId);


        /// <summary>
        /// Session handle for every native call; it stays 0 until GetInstance sets it.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Reconfigures this object in place rather than creating a new service, so every caller
        /// holding this instance sees the latest handle.
        /// </summary>
        internal override IndicationGroupService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        public IndicationGroupScoreList PostIndexingHealthTerminologyByProductIds (IEnumerable<int> productIds)
        {
            // The sequence is enumerated once into an array; for example ids 12, 40 and 7 become a
            // three-element array and 3 is passed as the count. An empty sequence passes a
            // zero-length array and 0, while a null sequence makes the List constructor throw
            // ArgumentNullException before any native call.
            int[] LproductIds = new List <int> (productIds).ToArray ();
            int p = IndicationGroupService_postIndexingHealthTerminologyByProductIds (vapi, LproductIds, LproductIds.Length);
            // A zero handle is reported as null; otherwise the caller gets a score list that owns
            // the returned handle.
            if (p != 0)
            {
                return new IndicationGroupScoreList(p);
            }
            return null;
        }

        public IndicationGroupList SearchByCim10Id (int cim10Id)
        {
            int p = IndicationGroupService_searchByCim10Id (vapi, cim10Id);
            if (p != 0) {
                return new IndicationGroupList(p);
            }
            return null;
        }

        public IndicationGroupList SearchByCispId (int cispId)
        {
            int p = IndicationGroupService_searchByCispId (vapi, cispId);
            if (p != 0) {
                return new IndicationGroupList(p);
            }
            return null;
        }

        public IndicationGroupList SearchByCommonNameGroupId (int commonNameGroupId)
        {
            int p = IndicationGroupService_searchByCommonNameGroupId (vapi, commonNameGroupId);
            if (p != 0) {
                return new IndicationGroupList(p);
            }
            return null;
        }

        public IndicationGroup SearchById (int indicationGroupId)
        {
            // Unlike the other searches this returns a single group, or null when the library
            // returns 0.
            int p = IndicationGroupService_searchById (vapi, indicationGroupId);
            if (p != 0) {
                return new IndicationGroup(p);
            }
            return null;
        }

        public IndicationGroupList SearchByIndicationId (int indicationId)
        {
            int p = IndicationGroupService_searchByIndicationId (vapi, indicationId);
            if (p != 0) {
                return new IndicationGroupList(p);
            }
            return null;
        }

        public IndicationGroupList SearchByName (string name)
        {
            // The name is marshaled as ANSI, so characters outside the system code page may not
            // reach the library unchanged.
            int p = IndicationGroupService_searchByName (vapi, name);
            if (p != 0) {
                return new IndicationGroupList(p);
            }
            return null;
        }

        public IndicationGroupList SearchByProductId (int productId)
        {
            int p = IndicationGroupService_searchByProductId (vapi, productId);
            if (p != 0) {
                return new IndicationGroupList(p);
            }
            return null;
        }

        public IndicationGroupList SearchBySfmgId (int sfmgId)
        {
            int p = IndicationGroupService_searchBySfmgId (vapi, sfmgId);
            if (p != 0) {
                return new IndicationGroupList(p);
            }
            return null;
        }
    }

}
