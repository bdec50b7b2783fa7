/*
 * Presents a native list of ProductFull aggregates as a typed collection on AbstractDalverexList.
 * The base is given the exported item, count and release functions, and GetInstance wraps each
 * item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductFullList : AbstractDalverexList<ProductFull>
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductFullList_getItem(int list, int index);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductFullList_getCount(int list);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductFullList_release(int list);

        /// <summary>
        /// All three delegates point at the externs declared above.
        /// </summary>
        internal ProductFullList(int pointer) : base(pointer, new GetItemDelegate(ProductFullList_getItem), new GetCountDelegate(ProductFullList_getCount), new ReleaseDelegate(ProductFullList_release))
        {
            /// Empty constructor
        }

        /// <summary>
        /// Every item handle becomes a ProductFull, 0 included.
        /// </summary>
        internal override ProductFull GetInstance(int value)
        {
            return new ProductFull(value);
        }

        /// <summary>
        /// Releases the list and zeroes _pointer.
        /// </summary>
        public void Dispose()
        {
            ProductFullList_release(this._pointer);
            this._pointer = 0;
        }

    }
}
