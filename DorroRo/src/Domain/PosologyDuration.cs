/*
 * Wraps a native duration record from dorroro.dll, made of a DurationType and an integer value,
 * plus a list type over such records.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PosologyDuration : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern DurationType PosologyDuration_getType(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyDuration_getValue(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern void PosologyDuration_release(Int32 list);

        /// <summary>
        /// Also built by the PosologyAlert and PosologyFrequency getters whenever the native side
        /// returns a non-zero duration handle.
        /// </summary>
        internal PosologyDuration(Int32 pointer) : base(pointer)
        {
        }

        ~PosologyDuration()
        {
            // Releases whatever handle is held, which is 0 once Dispose has run.
            PosologyDuration_release(this._pointer);
        }

        public void Dispose()
        {
            PosologyDuration_release(this._pointer);
            // Zeroing keeps the freed handle from being passed to native code again by this
            // object.
            this._pointer = 0;
        }

        public DurationType Type
        {
            get
            {
                return PosologyDuration_getType(this._pointer);
            }
        }

        public int Value
        {
            get
            {
                // Read from native code on every access, never cached.
                return PosologyDuration_getValue(this._pointer);
            }
        }
    }

    public class PosologyDurationList : AbstractDalverexList<PosologyDuration>
    {
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyDurationList_getItem(Int32 list, Int32 index);

        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyDurationList_getCount(Int32 list);

        [DllImport("dorroro.dll")]
        internal static extern void PosologyDurationList_release(Int32 list);

        internal PosologyDurationList(Int32 pointer) : base(pointer, new AbstractDalverexList<PosologyDuration>.GetItemDelegate(PosologyDurationList_getItem), new AbstractDalverexList<PosologyDuration>.GetCountDelegate(PosologyDurationList_getCount), new AbstractDalverexList<PosologyDuration>.ReleaseDelegate(PosologyDurationList_release))
        {
        }

        internal override PosologyDuration GetInstance(Int32 value)
        {
            // Builds a new wrapper for each element handle.
            return new PosologyDuration(value);
        }

        public void Dispose()
        {
            // Frees the native list and zeroes the handle. No finalizer is declared for the list.
            PosologyDurationList_release(this._pointer);
            this._pointer = 0;
        }
    }
}
