/*
 * Answers queries over the native Semp hierarchy, such as children, parent and root, and searches
 * Semp records by id, name or product id. Each method makes one dorroro.dll call with the stored
 * vapi handle, so GetInstance must be called first because the handle is 0 until then. A native
 * result of 0 becomes null. Other results are wrapped as a Semp or SempList, which releases the
 * native object later.
 */
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Services
{
    public class SempService : AbstractDalverexService<SempService>
    {
        /// <summary>
        /// Native API handle used by every query of this instance, and set only through
        /// GetInstance.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int SempService_getChildren(int vapi, int sempId);

        [DllImport("dorroro.dll")]
        private static extern int SempService_getParent(int vapi, int sempId);

        [DllImport("dorroro.dll")]
        private static extern int SempService_getRootNode(int vapi);

        [DllImport("dorroro.dll")]
        private static extern int SempService_searchById(int vapi, int sempId);

        /// <summary>
        /// The name crosses to native code as a null-terminated ANSI string.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int SempService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        [DllImport("dorroro.dll")]
        private static extern int SempService_searchByProductId(int vapi, int productId);

        /// <summary>
        /// Binds this very object to the handle and returns it, so a later call rebinds every
        /// following query.
        /// </summary>
        internal override SempService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Returns the child nodes as a SempList, or null when the native call returns 0.
        /// </summary>
        public Domain.SempList GetChildren(int sempId)
        {
            int p;

            p = SempService_getChildren(vapi, sempId);

            if (p != 0)
            {
                return new Domain.SempList(p);
            }

            return null;
        }

        /// <summary>
        /// Returns the single parent node, or null.
        /// </summary>
        public Domain.Semp GetParent(int sempId)
        {
            int p;

            p = SempService_getParent(vapi, sempId);

            if (p != 0)
            {
                return new Domain.Semp(p);
            }

            return null;
        }

        /// <summary>
        /// Uses only the API handle, since the root needs no id.
        /// </summary>
        public Domain.Semp GetRootNode()
        {
            int p;

            p = SempService_getRootNode(vapi);

            if (p != 0)
            {
                return new Domain.Semp(p);
            }

            return null;
        }

        /// <summary>
        /// An exact id lookup that returns one Semp or null.
        /// </summary>
        public Domain.Semp SearchById(int sempId)
        {
            int p;

            p = SempService_searchById(vapi, sempId);

            if (p != 0)
            {
                return new Domain.Semp(p);
            }

            return null;
        }

        /// <summary>
        /// A name can match several records, so a list is returned.
        /// </summary>
        public Domain.SempList SearchByName(String name)
        {
            int p;

            p = SempService_searchByName(vapi, name);

            if (p != 0)
            {
                return new Domain.SempList(p);
            }

            return null;
        }

        /// <summary>
        /// Returns the Semp records linked to a product, or null when the native side gives 0.
        /// </summary>
        public Domain.SempList SearchByProductId(int productId)
        {
            int p;

            p = SempService_searchByProductId(vapi, productId);

            if (p != 0)
            {
                return new Domain.SempList(p);
            }

            return null;
        }
    }
}
