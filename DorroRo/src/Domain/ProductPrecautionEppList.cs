/*
 * Wraps a native record that bundles a product's precaution couples with a list of messages. Both
 * properties hand the handle in _pointer to an exported getter and wrap the result in a new list
 * object on every read. Dispose or the finalizer returns the handle through
 * ProductPrecautionEppList_release.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductPrecautionEppList : DalverexBean
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductPrecautionEppList_getMessages(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductPrecautionEppList_getPrecautionEppCouples(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductPrecautionEppList_release(int list);

        /// <summary>
        /// Internal; ProductPrecautionEppListList.GetInstance creates these from item handles.
        /// </summary>
        internal ProductPrecautionEppList(int pointer) : base(pointer)
        {
            /// Empty constructor
        }

        /// <summary>
        /// Releases the current value of _pointer on finalization.
        /// </summary>
        ~ProductPrecautionEppList()
        {
            ProductPrecautionEppList_release(this._pointer);
        }

        /// <summary>
        /// Releases now and zeroes _pointer, so later calls pass 0.
        /// </summary>
        public void Dispose()
        {
            ProductPrecautionEppList_release(this._pointer);
            this._pointer = 0;
        }

        /// <summary>
        /// List getters have no zero check and always return a wrapper.
        /// </summary>
        public MessageList Messages
        {
            get
            {
                return new MessageList(ProductPrecautionEppList_getMessages(_pointer));
            }
        }

        /// <summary>
        /// A fresh PrecautionEPPCoupleList is built on each read.
        /// </summary>
        public PrecautionEPPCoupleList PrecautionEppCouples
        {
            get
            {
                return new PrecautionEPPCoupleList(ProductPrecautionEppList_getPrecautionEppCouples(_pointer));
            }
        }

    }
}
