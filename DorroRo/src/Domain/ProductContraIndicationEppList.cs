/*
 * Wraps a native record that bundles a product's contraindication couples with a list of messages.
 * Each property passes the handle in _pointer to an exported getter and wraps the result in a new
 * list object on every read. Dispose or the finalizer returns the handle through
 * ProductContraIndicationEppList_release.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductContraIndicationEppList : DalverexBean
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductContraIndicationEppList_getContraIndicationEPPCoupleList(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductContraIndicationEppList_getMessages(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductContraIndicationEppList_release(int list);

        /// <summary>
        /// Internal; the wrappers are built from handles given out by native code, for example
        /// through ProductContraIndicationEppListList.GetInstance.
        /// </summary>
        internal ProductContraIndicationEppList(int pointer) : base(pointer)
        {
            /// Empty constructor
        }

        /// <summary>
        /// The finalizer runs when the object is collected and releases the current value of
        /// _pointer.
        /// </summary>
        ~ProductContraIndicationEppList()
        {
            ProductContraIndicationEppList_release(this._pointer);
        }

        /// <summary>
        /// Releases at once and zeroes _pointer, so later reads and the finalizer pass 0.
        /// </summary>
        public void Dispose()
        {
            ProductContraIndicationEppList_release(this._pointer);
            this._pointer = 0;
        }

        /// <summary>
        /// List getters skip the zero check used for single objects, so they always return a
        /// wrapper, even around a 0 handle.
        /// </summary>
        public ContraIndicationEPPCoupleList ContraIndicationEPPCoupleList
        {
            get
            {
                return new ContraIndicationEPPCoupleList(ProductContraIndicationEppList_getContraIndicationEPPCoupleList(_pointer));
            }
        }

        /// <summary>
        /// Each read makes another native call and builds a new MessageList.
        /// </summary>
        public MessageList Messages
        {
            get
            {
                return new MessageList(ProductContraIndicationEppList_getMessages(_pointer));
            }
        }

    }
}
