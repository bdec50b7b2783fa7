/*
 * Presents a native list of range–pack links as a typed collection on AbstractDalverexList. The
 * constructor supplies the base with the exported item-by-index, count and release functions, and
 * GetInstance wraps each item handle as a ProductRangePackCouple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRangePackCoupleList : AbstractDalverexList<ProductRangePackCouple>
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductRangePackCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductRangePackCoupleList_getCount(int list);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductRangePackCoupleList_release(int list);

        /// <summary>
        /// The delegates are built from the static externs declared in this class.
        /// </summary>
        internal ProductRangePackCoupleList(int pointer) : base(pointer, new GetItemDelegate(ProductRangePackCoupleList_getItem), new GetCountDelegate(ProductRangePackCoupleList_getCount), new ReleaseDelegate(ProductRangePackCoupleList_release))
        {
            /// Empty constructor
        }

        /// <summary>
        /// No zero check is made; each handle becomes a wrapper.
        /// </summary>
        internal override ProductRangePackCouple GetInstance(int value)
        {
            return new ProductRangePackCouple(value);
        }

        /// <summary>
        /// Releases the list handle and then zeroes it.
        /// </summary>
        public void Dispose()
        {
            ProductRangePackCoupleList_release(this._pointer);
            this._pointer = 0;
        }

    }
}
