/*
 * Wraps a native link between a product and a generic group, together with a flag that marks the
 * main group. Object properties map a nonzero native handle to a new wrapper and 0 to null.
 * MainGroup reads a native char and reports true when it is nonzero. Dispose or the finalizer
 * releases the handle through ProductGenericGroup_release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductGenericGroup : DalverexBean
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductGenericGroup_getGenericGroup(int instance);

        /// <summary>
        /// Returns a char rather than a bool; MainGroup converts it.
        /// </summary>
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern char ProductGenericGroup_getMainGroup(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductGenericGroup_getProduct(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductGenericGroup_release(int list);

        /// <summary>
        /// Internal; ProductGenericGroupList.GetInstance is one of the callers that creates these.
        /// </summary>
        internal ProductGenericGroup(int pointer) : base(pointer)
        {
            /// Empty constructor
        }

        /// <summary>
        /// Releases the current value of _pointer on finalization.
        /// </summary>
        ~ProductGenericGroup()
        {
            ProductGenericGroup_release(this._pointer);
        }

        /// <summary>
        /// Releases the record now and zeroes _pointer, so later calls pass 0.
        /// </summary>
        public void Dispose()
        {
            ProductGenericGroup_release(this._pointer);
            this._pointer = 0;
        }

        /// <summary>
        /// A zero handle gives null; anything else gives a new GenericGroup.
        /// </summary>
        public GenericGroup GenericGroup
        {
            get
            {
                int pointer = ProductGenericGroup_getGenericGroup(_pointer);
                if (pointer != 0)
                {
                    return new GenericGroup(pointer);
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// C# char is unsigned, so "&gt; 0" means "not zero": a code of 1 gives true, and 0 gives
        /// false.
        /// </summary>
        public Boolean MainGroup
        {
            get
            {
                return ProductGenericGroup_getMainGroup(_pointer) > 0;
            }
        }

        /// <summary>
        /// A zero handle gives null; otherwise a new Product wrapper is returned.
        /// </summary>
        public Product Product
        {
            get
            {
                int pointer = ProductGenericGroup_getProduct(_pointer);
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
