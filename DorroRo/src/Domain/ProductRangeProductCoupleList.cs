/*
 * Presents a native list of range–product links as a typed collection on AbstractDalverexList. The
 * base receives the exported functions for fetching an item by index, counting and releasing, and
 * GetInstance wraps each raw item handle as a ProductRangeProductCouple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRangeProductCoupleList : AbstractDalverexList<ProductRangeProductCouple>
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductRangeProductCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductRangeProductCoupleList_getCount(int list);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductRangeProductCoupleList_release(int list);

        /// <summary>
        /// Creates the three delegates from the externs above and passes them to the base with the
        /// list handle.
        /// </summary>
        internal ProductRangeProductCoupleList(int pointer) : base(pointer, new GetItemDelegate(ProductRangeProductCoupleList_getItem), new GetCountDelegate(ProductRangeProductCoupleList_getCount), new ReleaseDelegate(ProductRangeProductCoupleList_release))
        {
            /// Empty constructor
        }

        /// <summary>
        /// Wraps any handle value, 0 included.
        /// </summary>
        internal override ProductRangeProductCouple GetInstance(int value)
        {
            return new ProductRangeProductCouple(value);
        }

        /// <summary>
        /// Frees the native list and zeroes _pointer, so later calls pass 0.
        /// </summary>
        public void Dispose()
        {
            ProductRangeProductCoupleList_release(this._pointer);
            this._pointer = 0;
        }

    }
}
