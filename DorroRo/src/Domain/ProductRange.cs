/*
 * Wraps a native product range record that exposes a numeric id and an ANSI name. Both values are
 * read through exported getters on every access. Dispose or the finalizer releases the handle
 * through ProductRange_release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRange : DalverexBean
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductRange_getId(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern IntPtr ProductRange_getName(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductRange_release(int list);

        /// <summary>
        /// Internal; created by ProductRangeList.GetInstance and by the couple classes'
        /// ProductRange properties.
        /// </summary>
        internal ProductRange(int pointer) : base(pointer)
        {
            /// Empty constructor
        }

        /// <summary>
        /// Releases the current value of _pointer at collection time.
        /// </summary>
        ~ProductRange()
        {
            ProductRange_release(this._pointer);
        }

        /// <summary>
        /// Releases now and zeroes _pointer.
        /// </summary>
        public void Dispose()
        {
            ProductRange_release(this._pointer);
            this._pointer = 0;
        }

        public int Id
        {
            get
            {
                return ProductRange_getId(_pointer);
            }
        }

        /// <summary>
        /// PtrToStringAnsi copies the characters up to the first null into a new managed string,
        /// and returns null for IntPtr.Zero.
        /// </summary>
        public String Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(ProductRange_getName(_pointer));
            }
        }

    }
}
