/*
 * Presents a native list of product ranges as a typed collection on AbstractDalverexList. The base
 * receives the exported item, count and release functions, and GetInstance wraps each handle as a
 * ProductRange.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRangeList : AbstractDalverexList<ProductRange>
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductRangeList_getItem(int list, int index);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductRangeList_getCount(int list);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductRangeList_release(int list);

        /// <summary>
        /// Passes the extern-backed delegates and the list handle to the base.
        /// </summary>
        internal ProductRangeList(int pointer) : base(pointer, new GetItemDelegate(ProductRangeList_getItem), new GetCountDelegate(ProductRangeList_getCount), new ReleaseDelegate(ProductRangeList_release))
        {
            /// Empty constructor
        }

        /// <summary>
        /// Every handle, 0 included, becomes a ProductRange.
        /// </summary>
        internal override ProductRange GetInstance(int value)
        {
            return new ProductRange(value);
        }

        /// <summary>
        /// Frees the list and zeroes _pointer.
        /// </summary>
        public void Dispose()
        {
            ProductRangeList_release(this._pointer);
            this._pointer = 0;
        }

    }
}
