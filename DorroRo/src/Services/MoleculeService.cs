/*
 * Forwards molecule queries to dorroro.dll using a native API handle stored by GetInstance, which
 * must run before any query. Each query passes that handle plus its arguments, gets back an
 * integer handle, and wraps it in a Molecule, MoleculeList or PagedResultMolecule. A zero handle
 * becomes null. Integer collections are copied to arrays and passed with their lengths, and names
 * are marshalled as ANSI C strings.
 */
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    public class MoleculeService: AbstractDalverexService<MoleculeService> {
        /// <summary>
        /// This holds the native API handle that is passed as the first argument of every native
        /// call. It stays 0 until GetInstance sets it.
        /// </summary>
        private int vapi;

        [DllImport ("dorroro.dll")] static extern int MoleculeService_getAllMolecules(int vapi, SubstanceRole role, int pageNumber, int pageSize);
        [DllImport ("dorroro.dll")] static extern int MoleculeService_getChildrenById(int vapi, int moleculeId);
        [DllImport ("dorroro.dll")] static extern int MoleculeService_getParentsById(int vapi, int moleculeId);
        [DllImport ("dorroro.dll")] static extern int MoleculeService_searchActivePrincipleByCommonNameGroupId(int vapi, int commonNameGroupId);
        [DllImport ("dorroro.dll")] static extern int MoleculeService_searchActivePrincipleByProductId(int vapi, int productId);
        [DllImport ("dorroro.dll")] static extern int MoleculeService_searchActivePrincipleByUcdId(int vapi, int ucdId);
        [DllImport ("dorroro.dll")] static extern int MoleculeService_searchByAllergyId(int vapi, int allergyId);
        [DllImport ("dorroro.dll")] static extern int MoleculeService_searchById(int vapi, int moleculeId);
        /// <summary>
        /// The id array goes with an explicit element count because native code gets a bare pointer
        /// with no length.
        /// </summary>
        [DllImport ("dorroro.dll")] static extern int MoleculeService_searchByIds(int vapi, int[] moleculeIds, int nmoleculeIds);
        /// <summary>
        /// The name is marshalled as an ANSI null-terminated string.
        /// </summary>
        [DllImport ("dorroro.dll")] static extern int MoleculeService_searchByName (int vapi, [MarshalAs(UnmanagedType.LPStr)]string name);
        [DllImport ("dorroro.dll")] static extern int MoleculeService_searchByNameAndRoleWithIndexedDalverexWithUsedInComposition(int vapi, [MarshalAs(UnmanagedType.LPStr)]string name, SubstanceRole role);
        [DllImport ("dorroro.dll")] static extern int MoleculeService_searchByProductId(int vapi, int productId);
        [DllImport ("dorroro.dll")] static extern int MoleculeService_searchOnlySecuredMoleculeByIds(int vapi, int[] moleculeIds, int nmoleculeIds);
        [DllImport ("dorroro.dll")] static extern int MoleculeService_searchOnlySecuredMoleculeByName(int vapi, [MarshalAs(UnmanagedType.LPStr)]string name);

        /// <summary>
        /// This stores the handle on this instance and returns the same object, so the service is
        /// bound to the most recent handle given.
        /// </summary>
        internal override MoleculeService GetInstance (int vapi) {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// The page number and size are forwarded unchanged, with no range check here. A zero
        /// result gives null rather than an empty page.
        /// </summary>
        public PagedResultMolecule GetAllMolecules(SubstanceRole role, int pageNumber, int pageSize) {
            int p = MoleculeService_getAllMolecules(vapi, role, pageNumber, pageSize);
            if (p != 0) {
                return new PagedResultMolecule(p);
            }
            return null;
        }

        /// <summary>
        /// This returns null when native code returns 0, so callers cannot tell "no children" from
        /// failure by this value alone.
        /// </summary>
        public MoleculeList GetChildrenById(int moleculeId) {
            int p = MoleculeService_getChildrenById(vapi, moleculeId);
            if (p != 0) {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// This follows the same pattern as GetChildrenById: one native call, then null or a new
        /// MoleculeList that owns the handle.
        /// </summary>
        public MoleculeList GetParentsById(int moleculeId) {
            int p = MoleculeService_getParentsById(vapi, moleculeId);
            if (p != 0) {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// The common name group id is passed through, and the resulting handle is wrapped or
        /// turned into null.
        /// </summary>
        public MoleculeList SearchActivePrincipleByCommonNameGroupId(int commonNameGroupId) {
            int p = MoleculeService_searchActivePrincipleByCommonNameGroupId(vapi, commonNameGroupId);
            if (p != 0) {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// The product id is forwarded as is; a zero handle gives null.
        /// </summary>
        public MoleculeList SearchActivePrincipleByProductId(int productId) {
            int p = MoleculeService_searchActivePrincipleByProductId(vapi, productId);
            if (p != 0) {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// The UCD id is forwarded as is; a zero handle gives null.
        /// </summary>
        public MoleculeList SearchActivePrincipleByUcdId(int ucdId) {
            int p = MoleculeService_searchActivePrincipleByUcdId(vapi, ucdId);
            if (p != 0) {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// The allergy id is forwarded, and the result is null or a MoleculeList.
        /// </summary>
        public MoleculeList SearchByAllergyId(int allergyId) {
            int p = MoleculeService_searchByAllergyId(vapi, allergyId);
            if (p != 0) {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// A single molecule is returned here rather than a list; handle 0, for example an unknown
        /// id, gives null.
        /// </summary>
        public Molecule SearchById(int moleculeId) {
            int p = MoleculeService_searchById(vapi, moleculeId);
            if (p != 0) {
                return new Molecule(p);
            }
            return null;
        }

        /// <summary>
        /// The enumerable is copied once into an array, so a lazy sequence is run exactly once. A
        /// null argument makes the List constructor throw ArgumentNullException, and an empty
        /// sequence sends an empty array with count 0.
        /// </summary>
        public MoleculeList SearchByIds(IEnumerable<int> moleculeIds) {
            int[] lmoleculeIds = new List<int>(moleculeIds).ToArray ();
            int p = MoleculeService_searchByIds(vapi, lmoleculeIds, lmoleculeIds.Length);
            if (p != 0) {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// The name goes to native code as an ANSI string, so characters outside the ANSI code page
        /// may not survive marshalling.
        /// </summary>
        public MoleculeList SearchByName(string name) {
            int p = MoleculeService_searchByName(vapi, name);
            if (p != 0) {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// Both the name and the role enum value are forwarded unchanged to the native search.
        /// </summary>
        public MoleculeList SearchByNameAndRoleWithIndexedDalverexWithUsedInComposition(string name, SubstanceRole role) {
            int p = MoleculeService_searchByNameAndRoleWithIndexedDalverexWithUsedInComposition(vapi, name, role);
            if (p != 0) {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// The product id is forwarded; a zero handle gives null.
        /// </summary>
        public MoleculeList SearchByProductId(int productId) {
            int p = MoleculeService_searchByProductId(vapi, productId);
            if (p != 0) {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// This copies the ids to an array and passes its length, the same way SearchByIds does,
        /// but calls the secured-only native search.
        /// </summary>
        public MoleculeList SearchOnlySecuredMoleculeByIds(IEnumerable<int> moleculeIds) {
            int[] lmoleculeIds = new List<int>(moleculeIds).ToArray ();
            int p = MoleculeService_searchOnlySecuredMoleculeByIds(vapi, lmoleculeIds, lmoleculeIds.Length);
            if (p != 0) {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// This is the secured-only variant of SearchByName, with the same ANSI marshalling and the
        /// same null-on-zero result.
        /// </summary>
        public MoleculeList SearchOnlySecuredMoleculeByName(string name) {
            int p = MoleculeService_searchOnlySecuredMoleculeByName(vapi, name);
            if (p != 0) {
                return new MoleculeList(p);
            }
            return null;
        }
    }
}
