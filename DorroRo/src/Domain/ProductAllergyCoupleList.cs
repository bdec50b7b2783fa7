/*
 * Presents a native list of product–allergy couples as a typed collection built on
 * AbstractDalverexList. The constructor gives the base three exported functions: one fetches an
 * item by index, one counts the items and one releases the list. GetInstance wraps each raw item
 * handle as a ProductAllergyCouple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductAllergyCoupleList : AbstractDalverexList<ProductAllergyCouple>
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductAllergyCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductAllergyCoupleList_getCount(int list);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductAllergyCoupleList_release(int list);

        /// <summary>
        /// Each delegate wraps a static extern, and the base receives all three together with the
        /// list handle.
        /// </summary>
        internal ProductAllergyCoupleList(int pointer) : base(pointer, new GetItemDelegate(ProductAllergyCoupleList_getItem), new GetCountDelegate(ProductAllergyCoupleList_getCount), new ReleaseDelegate(ProductAllergyCoupleList_release))
        {
            /// Empty constructor
        }

        /// <summary>
        /// Does not check for zero, so every handle value, 0 included, becomes a wrapper.
        /// </summary>
        internal override ProductAllergyCouple GetInstance(int value)
        {
            return new ProductAllergyCouple(value);
        }

        /// <summary>
        /// Releases the whole native list and zeroes _pointer, so later calls pass 0.
        /// </summary>
        public void Dispose()
        {
            ProductAllergyCoupleList_release(this._pointer);
            this._pointer = 0;
        }

    }
}
