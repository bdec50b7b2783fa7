/*
 * Exposes a native list of product and route-list couples through AbstractDalverexList. The
 * constructor passes the base the list handle and delegates for the imported getItem, getCount and
 * release functions. GetInstance wraps each item handle as a ProductRouteListCouple, and Dispose
 * releases the list and zeroes its handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRouteListCoupleList : AbstractDalverexList<ProductRouteListCouple>
    {
        [DllImport("dorroro.dll")]
        internal extern static int ProductRouteListCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal extern static int ProductRouteListCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal extern static void ProductRouteListCoupleList_release(int list);

        /// <summary>
        /// The three delegates let the base read items, count them and free the list through this
        /// type's own native functions.
        /// </summary>
        internal ProductRouteListCoupleList(int pointer)
            : base(pointer, new AbstractDalverexList<ProductRouteListCouple>.GetItemDelegate(ProductRouteListCoupleList_getItem),
                  new AbstractDalverexList<ProductRouteListCouple>.GetCountDelegate(ProductRouteListCoupleList_getCount),
                  new AbstractDalverexList<ProductRouteListCouple>.ReleaseDelegate(ProductRouteListCoupleList_release))
        {
        }

        /// <summary>
        /// Builds a new couple wrapper for an item handle, with no zero check.
        /// </summary>
        override internal ProductRouteListCouple GetInstance(int value)
        {
            return new ProductRouteListCouple(value);
        }

        /// <summary>
        /// Frees all the memory consumed by the object.
        /// </summary>
        public void Dispose()
        {
            ProductRouteListCoupleList_release(_pointer);
            _pointer = 0;
        }
    }
}
