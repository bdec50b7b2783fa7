/*
 * Presents a native list of ProductPrecautionEppList records as a typed collection on
 * AbstractDalverexList. The base receives the exported count, item and release functions, and
 * GetInstance wraps each item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductPrecautionEppListList : AbstractDalverexList<ProductPrecautionEppList>
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductPrecautionEppListList_getItem(int list, int index);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductPrecautionEppListList_getCount(int list);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductPrecautionEppListList_release(int list);

        /// <summary>
        /// The three delegates wrap the static externs declared above.
        /// </summary>
        internal ProductPrecautionEppListList(int pointer) : base(pointer, new GetItemDelegate(ProductPrecautionEppListList_getItem), new GetCountDelegate(ProductPrecautionEppListList_getCount), new ReleaseDelegate(ProductPrecautionEppListList_release))
        {
            /// Empty constructor
        }

        /// <summary>
        /// Wraps the item handle as is, with no zero check.
        /// </summary>
        internal override ProductPrecautionEppList GetInstance(int value)
        {
            return new ProductPrecautionEppList(value);
        }

        /// <summary>
        /// Releases the outer list and zeroes _pointer.
        /// </summary>
        public void Dispose()
        {
            ProductPrecautionEppListList_release(this._pointer);
            this._pointer = 0;
        }

    }
}
