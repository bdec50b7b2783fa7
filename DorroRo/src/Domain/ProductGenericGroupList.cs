/*
 * Presents a native list of product–generic-group links as a typed collection on
 * AbstractDalverexList. The constructor supplies the base with the exported item-by-index, count
 * and release functions, and GetInstance wraps each item handle as a ProductGenericGroup.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductGenericGroupList : AbstractDalverexList<ProductGenericGroup>
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductGenericGroupList_getItem(int list, int index);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductGenericGroupList_getCount(int list);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductGenericGroupList_release(int list);

        /// <summary>
        /// The delegates wrap the static externs declared in this class.
        /// </summary>
        internal ProductGenericGroupList(int pointer) : base(pointer, new GetItemDelegate(ProductGenericGroupList_getItem), new GetCountDelegate(ProductGenericGroupList_getCount), new ReleaseDelegate(ProductGenericGroupList_release))
        {
            /// Empty constructor
        }

        /// <summary>
        /// No zero check is made; any handle value becomes a wrapper.
        /// </summary>
        internal override ProductGenericGroup GetInstance(int value)
        {
            return new ProductGenericGroup(value);
        }

        /// <summary>
        /// Releases the list handle and then zeroes it.
        /// </summary>
        public void Dispose()
        {
            ProductGenericGroupList_release(this._pointer);
            this._pointer = 0;
        }

    }
}
