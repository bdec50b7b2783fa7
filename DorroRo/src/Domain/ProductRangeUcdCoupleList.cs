/*
 * Exposes a native list of product range and ucd couples through AbstractDalverexList. The
 * constructor passes the base the list handle and delegates for the imported getItem, getCount and
 * release functions. GetInstance turns an item handle into a ProductRangeUcdCouple, and Dispose
 * releases the list and zeroes its handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRangeUcdCoupleList : AbstractDalverexList<ProductRangeUcdCouple>
    {
        [DllImport("dorroro.dll")]
        internal extern static int ProductRangeUcdCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal extern static int ProductRangeUcdCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal extern static void ProductRangeUcdCoupleList_release(int list);

        /// <summary>
        /// Each delegate is bound to its matching native function, so all three act on the handle
        /// the base holds.
        /// </summary>
        internal ProductRangeUcdCoupleList(int pointer)
            : base(pointer, new AbstractDalverexList<ProductRangeUcdCouple>.GetItemDelegate(ProductRangeUcdCoupleList_getItem),
                  new AbstractDalverexList<ProductRangeUcdCouple>.GetCountDelegate(ProductRangeUcdCoupleList_getCount),
                  new AbstractDalverexList<ProductRangeUcdCouple>.ReleaseDelegate(ProductRangeUcdCoupleList_release))
        {
        }

        /// <summary>
        /// Wraps an item handle in a new couple object without checking it for zero.
        /// </summary>
        override internal ProductRangeUcdCouple GetInstance(int value)
        {
            return new ProductRangeUcdCouple(value);
        }

        /// <summary>
        /// Frees all the memory consumed by the object.
        /// </summary>
        public void Dispose()
        {
            ProductRangeUcdCoupleList_release(_pointer);
            _pointer = 0;
        }
    }
}
