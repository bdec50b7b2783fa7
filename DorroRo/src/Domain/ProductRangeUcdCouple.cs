/*
 * Wraps an integer handle to a native object in dorroro.dll that pairs a product range with a ucd.
 * Each imported function takes the stored _pointer, and each getter asks the library for one
 * member's handle and wraps it in a new managed object. The native object is released by Dispose,
 * which also zeroes the handle, or by the finalizer.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRangeUcdCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal extern static int ProductRangeUcdCouple_getProductRange(int instance);

        [DllImport("dorroro.dll")]
        internal extern static int ProductRangeUcdCouple_getUcd(int instance);

        [DllImport("dorroro.dll")]
        internal extern static void ProductRangeUcdCouple_release(int list);

        /// <summary>
        /// Internal, so only code in this assembly can wrap a handle; the handle goes to the base
        /// unchanged.
        /// </summary>
        internal ProductRangeUcdCouple(int pointer) : base(pointer)
        {
        }

        ~ProductRangeUcdCouple()
        {
            ProductRangeUcdCouple_release(_pointer);
        }

        /// <summary>
        /// Frees all the memory consumed by the object.
        /// </summary>
        public void Dispose()
        {
            ProductRangeUcdCouple_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Gets the product range.
        /// </summary>
        /// <value>
        /// The product range.
        /// </value>
        public ProductRange ProductRange
        {
            get
            {
                int instance = ProductRangeUcdCouple_getProductRange(_pointer);
                // A zero handle means the couple has no product range, so the getter returns null;
                // otherwise each read builds a new ProductRange wrapper.
                if (instance != 0)
                    return new ProductRange(instance);
                return null;
            }
        }

        /// <summary>
        /// Gets the ucd.
        /// </summary>
        /// <value>
        /// The ucd.
        /// </value>
        public Ucd Ucd
        {
            get
            {
                int instance = ProductRangeUcdCouple_getUcd(_pointer);
                // Same zero check as ProductRange: zero gives null, and any other handle gets a
                // new Ucd wrapper on each read.
                if (instance != 0)
                    return new Ucd(instance);
                return null;
            }
        }
    }
}
