/*
 * Wraps an integer handle to a native object in dorroro.dll that pairs a product with a list of
 * routes. Both getters pass the stored _pointer to an imported function and wrap the returned
 * handle. Dispose releases the object and zeroes the handle, and the finalizer also calls release.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRouteListCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal extern static int ProductRouteListCouple_getProduct(int instance);

        [DllImport("dorroro.dll")]
        internal extern static int ProductRouteListCouple_getRouteList(int instance);

        [DllImport("dorroro.dll")]
        internal extern static void ProductRouteListCouple_release(int list);

        /// <summary>
        /// Internal constructor; it passes the native handle to the base unchanged.
        /// </summary>
        internal ProductRouteListCouple(int pointer) : base(pointer)
        {
        }

        ~ProductRouteListCouple()
        {
            ProductRouteListCouple_release(_pointer);
        }

        /// <summary>
        /// Frees all the memory consumed by the object.
        /// </summary>
        public void Dispose()
        {
            ProductRouteListCouple_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Gets the product.
        /// </summary>
        /// <value>
        /// The product.
        /// </value>
        public Product Product
        {
            get
            {
                int instance = ProductRouteListCouple_getProduct(_pointer);
                // A zero handle means there is no product, so the getter returns null rather than
                // a wrapper around zero.
                if (instance != 0)
                    return new Product(instance);
                return null;
            }
        }

        /// <summary>
        /// Gets the route list.
        /// </summary>
        /// <value>
        /// The route list.
        /// </value>
        public RouteList RouteList
        {
            get
            {
                // Unlike Product, this getter has no zero check: it always returns a new
                // RouteList, whatever handle comes back.
                return new RouteList(ProductRouteListCouple_getRouteList(_pointer));
            }
        }
    }
}
