/*
 * Wraps a native record that pairs a product with its indicator list. Indicators always returns a
 * new IndicatorList around the native result. Product returns null for a zero handle and a new
 * wrapper otherwise. Dispose or the finalizer hands the handle back through
 * ProductIndicators_release.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductIndicators : DalverexBean
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductIndicators_getIndicators(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductIndicators_getProduct(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductIndicators_release(int list);

        /// <summary>
        /// Internal; built from handles such as those that ProductIndicatorsList.GetInstance
        /// receives.
        /// </summary>
        internal ProductIndicators(int pointer) : base(pointer)
        {
            /// Empty constructor
        }

        /// <summary>
        /// Releases the current value of _pointer when the object is collected.
        /// </summary>
        ~ProductIndicators()
        {
            ProductIndicators_release(this._pointer);
        }

        /// <summary>
        /// Releases now and zeroes _pointer.
        /// </summary>
        public void Dispose()
        {
            ProductIndicators_release(this._pointer);
            this._pointer = 0;
        }

        /// <summary>
        /// This getter has no zero check, so it always returns a list wrapper.
        /// </summary>
        public IndicatorList Indicators
        {
            get
            {
                return new IndicatorList(ProductIndicators_getIndicators(_pointer));
            }
        }

        /// <summary>
        /// A zero handle maps to null, and a nonzero one to a new Product.
        /// </summary>
        public Product Product
        {
            get
            {
                int pointer = ProductIndicators_getProduct(_pointer);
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

    }
}
