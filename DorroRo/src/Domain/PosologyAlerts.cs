/*
 * Wraps a native result that groups a set of alerts, messages about missing parameters and a
 * posology text, all read through dorroro.dll with the Int32 handle in _pointer. Each getter calls
 * native code on every access and wraps the result anew. The handle is freed by Dispose, which
 * zeroes it, or by the finalizer. The list type below follows the same delegate-based pattern as
 * the other native lists.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PosologyAlerts : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlerts_getAlerts(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlerts_getMissingParamaterMessage(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr PosologyAlerts_getPosologyText(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern void PosologyAlerts_release(Int32 list);

        /// <summary>
        /// Created only inside the assembly from a native handle, for example through
        /// PosologyAlertsList.GetInstance.
        /// </summary>
        internal PosologyAlerts(Int32 pointer) : base(pointer)
        {
        }

        ~PosologyAlerts()
        {
            PosologyAlerts_release(this._pointer);
        }

        public void Dispose()
        {
            PosologyAlerts_release(this._pointer);
            // Later calls, including the finalizer, then pass 0 instead of the released handle.
            this._pointer = 0;
        }

        public SimplePosologyAlertList Alerts
        {
            get
            {
                // Alerts come back as a SimplePosologyAlertList, not the PosologyAlertList
                // declared beside PosologyAlert, and are wrapped without a 0 check.
                return new SimplePosologyAlertList(PosologyAlerts_getAlerts(this._pointer));
            }
        }

        public MessageList MissingParamaterMessage
        {
            get
            {
                return new MessageList(PosologyAlerts_getMissingParamaterMessage(this._pointer));
            }
        }

        public string PosologyText
        {
            get
            {
                // PtrToStringAnsi copies the text into a managed string, and a zero pointer gives
                // null.
                return Marshal.PtrToStringAnsi(PosologyAlerts_getPosologyText(this._pointer));
            }
        }
    }

    public class PosologyAlertsList : AbstractDalverexList<PosologyAlerts>
    {
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlertsList_getItem(Int32 list, Int32 index);

        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlertsList_getCount(Int32 list);

        [DllImport("dorroro.dll")]
        internal static extern void PosologyAlertsList_release(Int32 list);

        internal PosologyAlertsList(Int32 pointer)
            : base(pointer, new AbstractDalverexList<PosologyAlerts>.GetItemDelegate(PosologyAlertsList_getItem), new AbstractDalverexList<PosologyAlerts>.GetCountDelegate(PosologyAlertsList_getCount), new AbstractDalverexList<PosologyAlerts>.ReleaseDelegate(PosologyAlertsList_release))
        {
        }

        internal override PosologyAlerts GetInstance(Int32 value)
        {
            // Each call wraps one element handle in a new object.
            return new PosologyAlerts(value);
        }

        public void Dispose()
        {
            PosologyAlertsList_release(this._pointer);
            this._pointer = 0;
        }
    }
}
