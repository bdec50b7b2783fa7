/*
 * Wraps a native link between a product range and a pack. Each property asks native code for the
 * linked handle and returns null when it is 0, or a new wrapper otherwise. Dispose or the
 * finalizer releases the link through ProductRangePackCouple_release.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRangePackCouple : DalverexBean
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductRangePackCouple_getPack(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductRangePackCouple_getProductRange(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductRangePackCouple_release(int list);

        /// <summary>
        /// Internal; ProductRangePackCoupleList.GetInstance builds these from item handles.
        /// </summary>
        internal ProductRangePackCouple(int pointer) : base(pointer)
        {
            /// Empty constructor
        }

        /// <summary>
        /// Releases whatever value _pointer holds when the object is finalized.
        /// </summary>
        ~ProductRangePackCouple()
        {
            ProductRangePackCouple_release(this._pointer);
        }

        /// <summary>
        /// Releases immediately and zeroes _pointer, so later reads pass 0.
        /// </summary>
        public void Dispose()
        {
            ProductRangePackCouple_release(this._pointer);
            this._pointer = 0;
        }

        /// <summary>
        /// A zero handle gives null; a nonzero one gives a new Pack.
        /// </summary>
        public Pack Pack
        {
            get
            {
                int pointer = ProductRangePackCouple_getPack(_pointer);
                if (pointer != 0)
                {
                    return new Pack(pointer);
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// Returns a new ProductRange, which has its own finalizer that calls ProductRange_release
        /// on the handle received here.
        /// </summary>
        public ProductRange ProductRange
        {
            get
            {
                int pointer = ProductRangePackCouple_getProductRange(_pointer);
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
