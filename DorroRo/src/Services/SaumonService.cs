/*
 * Answers queries over the native Saumon hierarchy, such as children, parent and root, and
 * searches Saumon records by id, name or product id. Each query is a single dorroro.dll call that
 * carries the vapi handle. GetInstance has to set that handle first, because every call reads it
 * and it is 0 until then. A native result of 0 becomes null. Any other result is wrapped as a
 * Saumon or SaumonList, and that wrapper releases the native object on Dispose or finalization.
 */
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Services
{
    public class SaumonService : AbstractDalverexService<SaumonService>
    {
        /// <summary>
        /// Native API handle shared by every query method of this instance, and assigned only in
        /// GetInstance.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int SaumonService_getChildren(int vapi, int saumonId);

        [DllImport("dorroro.dll")]
        private static extern int SaumonService_getParent(int vapi, int saumonId);

        [DllImport("dorroro.dll")]
        private static extern int SaumonService_getRootNode(int vapi);

        [DllImport("dorroro.dll")]
        private static extern int SaumonService_searchById(int vapi, int saumonId);

        /// <summary>
        /// The name is marshalled as a null-terminated ANSI string.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int SaumonService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        [DllImport("dorroro.dll")]
        private static extern int SaumonService_searchByProductId(int vapi, int productId);

        /// <summary>
        /// Stores the handle on this same object and returns it, so calling it again switches all
        /// later queries of this instance to the new handle.
        /// </summary>
        internal override SaumonService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Returns the children of the given node as a SaumonList, or null when the native call
        /// yields 0.
        /// </summary>
        public Domain.SaumonList GetChildren(int saumonId)
        {
            int p;

            p = SaumonService_getChildren(vapi, saumonId);

            if (p != 0)
            {
                return new Domain.SaumonList(p);
            }

            return null;
        }

        /// <summary>
        /// Returns the single parent node, or null when the native side returns 0.
        /// </summary>
        public Domain.Saumon GetParent(int saumonId)
        {
            int p;

            p = SaumonService_getParent(vapi, saumonId);

            if (p != 0)
            {
                return new Domain.Saumon(p);
            }

            return null;
        }

        /// <summary>
        /// Takes no id, because the native root lookup uses only the API handle.
        /// </summary>
        public Domain.Saumon GetRootNode()
        {
            int p;

            p = SaumonService_getRootNode(vapi);

            if (p != 0)
            {
                return new Domain.Saumon(p);
            }

            return null;
        }

        /// <summary>
        /// Gives a single Saumon for an exact id, or null.
        /// </summary>
        public Domain.Saumon SearchById(int saumonId)
        {
            int p;

            p = SaumonService_searchById(vapi, saumonId);

            if (p != 0)
            {
                return new Domain.Saumon(p);
            }

            return null;
        }

        /// <summary>
        /// A name search can match several records, so the result is a list.
        /// </summary>
        public Domain.SaumonList SearchByName(String name)
        {
            int p;

            p = SaumonService_searchByName(vapi, name);

            if (p != 0)
            {
                return new Domain.SaumonList(p);
            }

            return null;
        }

        /// <summary>
        /// Returns the Saumon records tied to a product, or null when the native call gives 0.
        /// </summary>
        public Domain.SaumonList SearchByProductId(int productId)
        {
            int p;

            p = SaumonService_searchByProductId(vapi, productId);

            if (p != 0)
            {
                return new Domain.SaumonList(p);
            }

            return null;
        }
    }
}
