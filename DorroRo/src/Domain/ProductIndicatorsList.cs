/*
 * Presents a native list of ProductIndicators records as a typed collection on
 * AbstractDalverexList. The base receives the exported item, count and release functions, and
 * GetInstance wraps each item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductIndicatorsList : AbstractDalverexList<ProductIndicators>
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductIndicatorsList_getItem(int list, int index);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductIndicatorsList_getCount(int list);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductIndicatorsList_release(int list);

        /// <summary>
        /// Hands the three extern-backed delegates and the list handle to the base.
        /// </summary>
        internal ProductIndicatorsList(int pointer) : base(pointer, new GetItemDelegate(ProductIndicatorsList_getItem), new GetCountDelegate(ProductIndicatorsList_getCount), new ReleaseDelegate(ProductIndicatorsList_release))
        {
            /// Empty constructor
        }

        /// <summary>
        /// Wraps any handle, including 0.
        /// </summary>
        internal override ProductIndicators GetInstance(int value)
        {
            return new ProductIndicators(value);
        }

        /// <summary>
        /// Releases the native list and zeroes _pointer.
        /// </summary>
        public void Dispose()
        {
            ProductIndicatorsList_release(this._pointer);
            this._pointer = 0;
        }

    }
}
