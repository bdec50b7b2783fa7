/*
 * Queries native side-effect data by product, side-effect id or name, or common-name group ids,
 * and can also look up the apparatus linked to side effects. Every method makes one dorroro.dll
 * call with the stored vapi handle, so GetInstance must run first because the handle is 0 until
 * then. A native result of 0 becomes null. Other results are wrapped as single objects or lists,
 * and the product and common-name-group searches return their own list types instead of a
 * SideEffectList.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
namespace DorroRo.Services
{
    public class SideEffectService : AbstractDalverexService<SideEffectService>
    {
        /// <summary>
        /// Native API handle used by every query of this instance, and set only in GetInstance.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int SideEffectService_searchApparatusByProductId(int vapi, int productId);

        [DllImport("dorroro.dll")]
        private static extern int SideEffectService_searchApparatusBySideEffectId(int vapi, int sideEffectId);

        [DllImport("dorroro.dll")]
        private static extern int SideEffectService_searchApparatusBySideEffectName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        /// <summary>
        /// The native side receives the ids as an array pointer together with a separate count,
        /// because a bare pointer carries no length.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int SideEffectService_searchByCommonNameGroupIds(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds);

        [DllImport("dorroro.dll")]
        private static extern int SideEffectService_searchById(int vapi, int sideEffectId);

        [DllImport("dorroro.dll")]
        private static extern int SideEffectService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        [DllImport("dorroro.dll")]
        private static extern int SideEffectService_searchByProductId(int vapi, int productId);

        /// <summary>
        /// Binds this same object to the handle and returns it, so a repeat call rebinds every
        /// later query.
        /// </summary>
        internal override SideEffectService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Returns the apparatus entries linked to a product's side effects as a list, or null.
        /// </summary>
        public Domain.ApparatusList SearchApparatusByProductId(int productId)
        {
            int p;

            p = SideEffectService_searchApparatusByProductId(vapi, productId);

            if (p != 0)
            {
                return new Domain.ApparatusList(p);
            }

            return null;
        }

        /// <summary>
        /// Goes from one side-effect id to a single Apparatus, or null when the native call returns
        /// 0.
        /// </summary>
        public Domain.Apparatus SearchApparatusBySideEffectId(int sideEffectId)
        {
            int p;

            p = SideEffectService_searchApparatusBySideEffectId(vapi, sideEffectId);

            if (p != 0)
            {
                return new Domain.Apparatus(p);
            }

            return null;
        }

        /// <summary>
        /// A name can match several side effects, so a list of apparatus is returned.
        /// </summary>
        public Domain.ApparatusList SearchApparatusBySideEffectName(String name)
        {
            int p;

            p = SideEffectService_searchApparatusBySideEffectName(vapi, name);

            if (p != 0)
            {
                return new Domain.ApparatusList(p);
            }

            return null;
        }

		public Domain.CommonNameGroupSideEffectList SearchByCommonNameGroupIds(IEnumerable<int> commonNameGroupIds)
		{
			int p;
			// Copies any enumerable into an array so it can be marshalled. For example, the ids 3
			// and 7 become a two-element array sent with a count of 2. An empty sequence sends a
			// count of 0, and a null sequence makes the List constructor throw
			// ArgumentNullException before any native call is made.
			int[] fc_commonNameGroupIds = new List<int>(commonNameGroupIds).ToArray();

			p = SideEffectService_searchByCommonNameGroupIds(vapi, fc_commonNameGroupIds, fc_commonNameGroupIds.Length);

			if (p != 0)
			{
				// The result is wrapped as a CommonNameGroupSideEffectList rather than a plain
				// SideEffectList.
				return new Domain.CommonNameGroupSideEffectList(p);
			}

			return null;
		}

        /// <summary>
        /// An exact id lookup that gives one SideEffect or null.
        /// </summary>
        public Domain.SideEffect SearchById(int sideEffectId)
        {
            int p;

            p = SideEffectService_searchById(vapi, sideEffectId);

            if (p != 0)
            {
                return new Domain.SideEffect(p);
            }

            return null;
        }

        /// <summary>
        /// Searches by name and returns the matching side effects as a list, or null.
        /// </summary>
        public Domain.SideEffectList SearchByName(String name)
        {
            int p;

            p = SideEffectService_searchByName(vapi, name);

            if (p != 0)
            {
                return new Domain.SideEffectList(p);
            }

            return null;
        }

        /// <summary>
        /// Product results come back as a ProductSideEffectList, which differs from the
        /// SideEffectList returned by SearchByName.
        /// </summary>
        public Domain.ProductSideEffectList SearchByProductId(int productId)
        {
            int p;

            p = SideEffectService_searchByProductId(vapi, productId);

            if (p != 0)
            {
                return new Domain.ProductSideEffectList(p);
            }

            return null;
        }
    }
}
