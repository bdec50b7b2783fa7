/*
 * Wraps a native link between a product range and a product. Each property fetches the linked
 * handle from native code and returns null for 0, or a new wrapper otherwise. Dispose or the
 * finalizer releases the link through ProductRangeProductCouple_release.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRangeProductCouple : DalverexBean
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductRangeProductCouple_getProduct(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductRangeProductCouple_getProductRange(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductRangeProductCouple_release(int list);

        /// <summary>
        /// Internal; ProductRangeProductCoupleList.GetInstance builds these from item handles.
        /// </summary>
        internal ProductRangeProductCouple(int pointer) : base(pointer)
        {
            /// Empty constructor
        }

        /// <summary>
        /// Releases the current value of _pointer when the object is collected.
        /// </summary>
        ~ProductRangeProductCouple()
        {
            ProductRangeProductCouple_release(this._pointer);
        }

        /// <summary>
        /// Releases the link now and zeroes _pointer.
        /// </summary>
        public void Dispose()
        {
            ProductRangeProductCouple_release(this._pointer);
            this._pointer = 0;
        }

        /// <summary>
        /// A zero handle gives null; a nonzero one gives a new Product.
        /// </summary>
        public Product Product
        {
            get
            {
                int pointer = ProductRangeProductCouple_getProduct(_pointer);
                if (pointer != 0)
                {
                    return new Product(pointer);
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// Returns a new ProductRange, whose finalizer calls ProductRange_release on the handle
        /// obtained here.
        /// </summary>
        public ProductRange ProductRange
        {
            get
            {
                int pointer = ProductRangeProductCouple_getProductRange(_pointer);
                if (pointer != 0)
                {
                    return new ProductRange(pointer);
                }
                else
                {
                    return null;
                }
            }
        }

    }
}
