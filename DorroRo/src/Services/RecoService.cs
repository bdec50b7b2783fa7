/*
 * Exposes native recommendation searches from dorroro.dll as methods that return the wrappers from
 * DorroRo.Domain. GetInstance stores the vapi handle on the service and returns the same object,
 * and every later call passes that handle first to the native function. Searches map a 0 result to
 * null and otherwise wrap it in a Reco, RecoList, RecoDomain or RecoDomainList that then owns the
 * native handle. Id collections are copied into an int array that is sent with its length.
 * GetRecoUrl instead copies a native string and hands the buffer back through
 * ProductLine.String_release.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;

namespace DorroRo.Services
{
	public class RecoService: AbstractDalverexService<RecoService>
    {
        /// <summary>
        /// This handle is passed to every native call and stays 0 until GetInstance sets it.
        /// </summary>
        private int vapi;

        [DllImport ("dorroro.dll")]
        extern static IntPtr RecoService_getRecoUrl(int vapi, int recoId);
        
        [DllImport ("dorroro.dll")]
        extern static int RecoService_searchAllDomains(int vapi);
        
        [DllImport ("dorroro.dll")]
        extern static int RecoService_searchAllRecos(int vapi);
        
        [DllImport ("dorroro.dll")]
        extern static int RecoService_searchAllRecosByProductIds(int vapi, int[] productIds, int nproductIds);
        
        [DllImport ("dorroro.dll")]
        extern static int RecoService_searchByDomainIds(int vapi, int[] recoDomainIds, int nrecoDomainIds);
        
        [DllImport ("dorroro.dll")]
        extern static int RecoService_searchById(int vapi, int recoId);
        
        [DllImport ("dorroro.dll")]
        extern static int RecoService_searchByIndicationGroupIds(int vapi, int[] indicationGroupIds, int nindicationGroupIds);
        
        [DllImport ("dorroro.dll")]
        extern static int RecoService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);
        
        [DllImport ("dorroro.dll")]
        extern static int RecoService_searchDomainById(int vapi, int recoDomainId);
        
        [DllImport ("dorroro.dll")]
        extern static int RecoService_searchDomainByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);
	
		/// <summary>
		/// Overwrites vapi and returns this same object. A second call with another vapi therefore
		/// changes the handle for everyone holding this service.
		/// </summary>
		internal override RecoService GetInstance(int vapi) 
		{
			this.vapi = vapi;
			return this;
		}

        public String GetRecoUrl (int recoId)
        {
            string r;
            var p = RecoService_getRecoUrl(vapi, recoId);
            // A null pointer gives an empty string rather than null. Otherwise the text is copied
            // into a managed string first and only then is the native buffer released, because
            // reading it after release would touch freed memory.
            if (p != IntPtr.Zero) 
                {
                    r = Marshal.PtrToStringAnsi(p);
                    ProductLine.String_release(p);
                }
            else r = "";
            return r;
        }

        /// <summary>
        /// Returns null when the native search yields 0; otherwise a domain list that owns the
        /// returned native handle.
        /// </summary>
        public DorroRo.Domain.RecoDomainList SearchAllDomains ()
        {
            int p = RecoService_searchAllDomains(vapi);
            if (p != 0) {
                return new DorroRo.Domain.RecoDomainList(p);
            }
            else return null;
        }
        	
        public DorroRo.Domain.RecoList SearchAllRecos ()
        {
            int p = RecoService_searchAllRecos(vapi);
            if (p != 0) {
                return new DorroRo.Domain.RecoList(p);
            }
            else return null;
        }
        	
        public DorroRo.Domain.RecoList SearchAllRecosByProductIds (IEnumerable<int> productIds)
        {
            int r;
            // Copies the ids into an array so they can be marshalled along with their count: {3,
            // 7} goes over as a two-element array and 2. A null argument throws
            // ArgumentNullException from the List constructor, and an empty one sends a
            // zero-length array and 0.
            int[] productIdsArr = new List<int>(productIds).ToArray();
            r = RecoService_searchAllRecosByProductIds(vapi, productIdsArr, productIdsArr.Length);
            if (r != 0) {
                return new DorroRo.Domain.RecoList(r);
            }
            else return null;
        }
        	
        public DorroRo.Domain.RecoList SearchByDomainIds (IEnumerable<int> recoDomainIds)
        {
            int r;
            // Same array-and-count marshalling as SearchAllRecosByProductIds, here with domain
            // ids.
            int[] recoDomainIdsArr = new List<int>(recoDomainIds).ToArray();
            r = RecoService_searchByDomainIds(vapi, recoDomainIdsArr, recoDomainIdsArr.Length);
            if (r != 0) {
                return new DorroRo.Domain.RecoList(r);
            }
            else return null;
        }
        	
        public DorroRo.Domain.Reco SearchById (int recoId)
        {
            // This is a single lookup: a 0 result gives null, and any other result gives one Reco
            // wrapper.
            int p = RecoService_searchById(vapi, recoId);
            if (p != 0) {
                return new DorroRo.Domain.Reco(p);
            }
            else return null;
        }
        	
        public DorroRo.Domain.RecoList SearchByIndicationGroupIds (IEnumerable<int> indicationGroupIds)
        {
            int r;
            // Same array-and-count marshalling, here with indication group ids.
            int[] indicationGroupIdsArr = new List<int>(indicationGroupIds).ToArray();
            r = RecoService_searchByIndicationGroupIds(vapi, indicationGroupIdsArr, indicationGroupIdsArr.Length);
            if (r != 0) {
                return new DorroRo.Domain.RecoList(r);
            }
            else return null;
        }
        	
        public DorroRo.Domain.RecoList SearchByName (string name)
        {
            // The name is marshalled as a null-terminated ANSI string, and the result list is null
            // when the native side returns 0.
            int p = RecoService_searchByName(vapi, name);
            if (p != 0) {
                return new DorroRo.Domain.RecoList(p);
            }
            else return null;
        }
        	
        public DorroRo.Domain.RecoDomain SearchDomainById (int recoDomainId)
        {
            // Returns one domain wrapper, or null when the native search returns 0.
            int p = RecoService_searchDomainById(vapi, recoDomainId);
            if (p != 0) {
                return new DorroRo.Domain.RecoDomain(p);
            }
            else return null;
        }
        	
        public DorroRo.Domain.RecoDomainList SearchDomainByName (string name)
        {
            // This search returns a list of domains rather than a single one, or null when the
            // native result is 0.
            int p = RecoService_searchDomainByName(vapi, name);
            if (p != 0) {
                return new DorroRo.Domain.RecoDomainList(p);
            }
            else return null;
        }
    }
}
