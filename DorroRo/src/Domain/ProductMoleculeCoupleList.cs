/*
 * Presents a native list of product–molecule couples as a typed collection on
 * AbstractDalverexList. The constructor passes the base the exported functions for item-by-index,
 * count and release, and GetInstance wraps each raw item handle as a ProductMoleculeCouple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductMoleculeCoupleList : AbstractDalverexList<ProductMoleculeCouple>
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductMoleculeCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductMoleculeCoupleList_getCount(int list);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductMoleculeCoupleList_release(int list);

        /// <summary>
        /// Creates the delegates from the static externs and hands them, with the list handle, to
        /// the base.
        /// </summary>
        internal ProductMoleculeCoupleList(int pointer) : base(pointer, new GetItemDelegate(ProductMoleculeCoupleList_getItem), new GetCountDelegate(ProductMoleculeCoupleList_getCount), new ReleaseDelegate(ProductMoleculeCoupleList_release))
        {
            /// Empty constructor
        }

        /// <summary>
        /// No zero check is made, so every handle value becomes a wrapper.
        /// </summary>
        internal override ProductMoleculeCouple GetInstance(int value)
        {
            return new ProductMoleculeCouple(value);
        }

        /// <summary>
        /// Frees the whole native list and zeroes _pointer.
        /// </summary>
        public void Dispose()
        {
            ProductMoleculeCoupleList_release(this._pointer);
            this._pointer = 0;
        }

    }
}
