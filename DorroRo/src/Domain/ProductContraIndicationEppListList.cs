/*
 * Presents a native list whose items are ProductContraIndicationEppList records as a typed
 * collection on AbstractDalverexList. The base receives the exported count, item-by-index and
 * release functions, and GetInstance turns each item handle into a wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductContraIndicationEppListList : AbstractDalverexList<ProductContraIndicationEppList>
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductContraIndicationEppListList_getItem(int list, int index);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductContraIndicationEppListList_getCount(int list);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductContraIndicationEppListList_release(int list);

        /// <summary>
        /// Builds the three delegates from the static externs above and hands them to the base
        /// together with the list handle.
        /// </summary>
        internal ProductContraIndicationEppListList(int pointer) : base(pointer, new GetItemDelegate(ProductContraIndicationEppListList_getItem), new GetCountDelegate(ProductContraIndicationEppListList_getCount), new ReleaseDelegate(ProductContraIndicationEppListList_release))
        {
            /// Empty constructor
        }

        /// <summary>
        /// Wraps the item handle with no zero check.
        /// </summary>
        internal override ProductContraIndicationEppList GetInstance(int value)
        {
            return new ProductContraIndicationEppList(value);
        }

        /// <summary>
        /// Frees the outer native list and zeroes _pointer.
        /// </summary>
        public void Dispose()
        {
            ProductContraIndicationEppListList_release(this._pointer);
            this._pointer = 0;
        }

    }
}
