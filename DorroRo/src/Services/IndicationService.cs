/*
 * Searches indications in dorroro.dll by id, name, product, common-name group or indication group,
 * optionally filtered by a set of type strings, and pages through all indications. GetInstance
 * stores the library session handle on this instance and returns it, and every search passes that
 * handle first. Each method maps a zero handle to null and otherwise wraps the handle in a list,
 * paged result or single indication.
 */
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    public class IndicationService : AbstractDalverexService<IndicationService>
    {
        [DllImport ("dorroro.dll")]
        private static extern int IndicationService_getAllIndications (int vapi, int pageNumber, int pageSize);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationService_searchByCommonNameGroupId (int vapi, int commonNameGroupId);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationService_searchByCommonNameGroupIdAndType(int vapi, int commonNameGroupId, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)]string[] types, int ntypes);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationService_searchById (int vapi, int indicationId);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationService_searchByIndicationGroupId (int vapi, int indicationGroupId);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationService_searchByIndicationGroupIdAndType(int vapi, int indicationGroupId, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)]string[] types, int ntypes);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationService_searchByIndicationsGroupId (int vapi, int indicationsGroupId);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationService_searchByName (int vapi, [MarshalAs (UnmanagedType.LPStr)] string name);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationService_searchByNameAndType(int vapi, [MarshalAs (UnmanagedType.LPStr)]string name, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)] string[] types, int ntypes);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationService_searchByProductId (int vapi, int productId);
        [DllImport ("dorroro.dll")]
        private static extern int IndicationService_searchByProductIdAndType(int vapi, int productId, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)]string[] types, int ntypes);

        /// <summary>
        /// Session handle for every native call; 0 until GetInstance runs.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Returns this same instance after storing the handle, so a later call replaces the handle
        /// for all holders.
        /// </summary>
        internal override IndicationService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        public PagedResultIndication GetAllIndications (int pageNumber, int pageSize)
        {
            // A zero result gives null; otherwise the paged wrapper owns the returned handle.
            int p = IndicationService_getAllIndications(vapi, pageNumber, pageSize);
            if (p != 0) {
                return new PagedResultIndication (p);
            }
            return null;
        }

        public CommonNameGroupIndicationList SearchByCommonNameGroupId (int commonNameGroupId)
        {
            int p = IndicationService_searchByCommonNameGroupId (vapi, commonNameGroupId);
            if (p != 0) {
                return new CommonNameGroupIndicationList(p);
            }
            return null;
        }

        public CommonNameGroupIndicationList SearchByCommonNameGroupIdAndType (int commonNameGroupId, IEnumerable<string> types)
        {
            // The types are copied once into an array; two type strings, for example, give
            // ts.Length 2 and ntypes 2. A null sequence throws in the List constructor before the
            // native call.
            string[] ts = new List<string>(types).ToArray();
            int p = IndicationService_searchByCommonNameGroupIdAndType (vapi, commonNameGroupId, ts, ts.Length);
            if (p != 0) {
                return new CommonNameGroupIndicationList(p);
            }
            return null;
        }

        public Indication SearchById (int indicationId)
        {
            // A single indication comes back, or null when the library returns 0.
            int p = IndicationService_searchById (vapi, indicationId);
            if (p != 0) {
                return new Indication (p);
            }
            return null;
        }

        public IndicationList SearchByIndicationGroupId (int indicationGroupId)
        {
            int p = IndicationService_searchByIndicationGroupId (vapi, indicationGroupId);
            if (p != 0) {
                return new IndicationList(p);
            }
            return null;
        }

        public TypedIndicationList SearchByIndicationGroupIdAndType (int indicationGroupId, IEnumerable<string> types)
        {
            // Filtering by type yields a TypedIndicationList, not the plain IndicationList that
            // the untyped search returns.
            string[] ts = new List<string>(types).ToArray();
            int p = IndicationService_searchByIndicationGroupIdAndType (vapi, indicationGroupId, ts, ts.Length);
            if (p != 0) {
                return new TypedIndicationList(p);
            }
            return null;
        }

        public IndicationList SearchByIndicationsGroupId (int indicationsGroupId)
        {
            int p = IndicationService_searchByIndicationsGroupId (vapi, indicationsGroupId);
            if (p != 0) {
                return new IndicationList(p);
            }
            return null;
        }

        public IndicationList SearchByName (string name)
        {
            // The name is marshaled as a null-terminated ANSI string for the call.
            int p = IndicationService_searchByName (vapi, name);
            if (p != 0) {
                return new IndicationList(p);
            }
            return null;
        }

        public TypedIndicationList SearchByNameAndType (string name, IEnumerable<string> types)
        {
            // Name and types are marshaled together, the types as an ANSI pointer array with their
            // count.
            string[] ts = new List <string>(types).ToArray ();
            int p = IndicationService_searchByNameAndType(vapi, name, ts, ts.Length);
            if (p != 0) {
                return new TypedIndicationList(p);
            }
            return null;
        }

        public IndicationList SearchByProductId (int productId)
        {
            int p = IndicationService_searchByProductId (vapi, productId);
            if (p != 0) {
                return new IndicationList(p);
            }
            return null;
        }

        public TypedIndicationList SearchByProductIdAndType (int productId, IEnumerable<string> types)
        {
            // The same type-array conversion as the other filtered searches; an empty sequence
            // passes a zero-length array and 0.
            string[] ts = new List<string>(types).ToArray();
            int p = IndicationService_searchByProductIdAndType(vapi, productId, ts, ts.Length);
            // Zero maps to null; any other handle is owned by the returned typed list.
            if (p != 0) {
                return new TypedIndicationList(p);
            }
            return null;
        }
    }
}
