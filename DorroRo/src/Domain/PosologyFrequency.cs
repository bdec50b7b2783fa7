/*
 * Wraps a native frequency record from dorroro.dll, with a frequency type, a detail code and a
 * value, an as-needed flag, and up to two extra durations, plus a list type over such records.
 * Getters call native code on each access. The duration getters return null for a 0 handle and
 * otherwise a new PosologyDuration that releases that handle itself. Dispose frees and zeroes the
 * handle, and the finalizer frees whatever handle remains.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PosologyFrequency : DalverexBean
    {
        /// <summary>
        /// Returned as a single character rather than a bool, and AsNeeded turns it into a Boolean.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern Char PosologyFrequency_getAsNeeded(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyFrequency_getSecondDuration(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyFrequency_getThirdDuration(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern PosologyFrequencyType PosologyFrequency_getType(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyFrequency_getTypeDetail(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyFrequency_getValue(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern void PosologyFrequency_release(Int32 list);

        internal PosologyFrequency(Int32 pointer) : base(pointer)
        {
        }

        ~PosologyFrequency()
        {
            // Releases the current handle, which is 0 if Dispose already ran.
            PosologyFrequency_release(this._pointer);
        }

        public void Dispose()
        {
            PosologyFrequency_release(this._pointer);
            this._pointer = 0;
        }

        public Boolean AsNeeded
        {
            get
            {
                // Any non-zero character counts as true. For example, 1 and 'Y' both give true,
                // and only 0 gives false.
                return (PosologyFrequency_getAsNeeded(this._pointer) > 0);
            }
        }

        public PosologyDuration SecondDuration
        {
            get
            {
                Int32 p = PosologyFrequency_getSecondDuration(this._pointer);
                // 0 means there is no second duration and maps to null. Any other handle is
                // wrapped, and the new PosologyDuration will release it.
                if (p != 0)
                {
                    return new PosologyDuration(p);
                }
                return null;
            }
        }

        public PosologyDuration ThirdDuration
        {
            get
            {
                Int32 p = PosologyFrequency_getThirdDuration(this._pointer);
                // Same rule as SecondDuration, applied to the third duration.
                if (p != 0)
                {
                    return new PosologyDuration(p);
                }
                return null;
            }
        }

        public PosologyFrequencyType Type
        {
            get
            {
                return PosologyFrequency_getType(this._pointer);
            }
        }

        public int TypeDetail
        {
            get
            {
                // Raw integer from the native side, returned without mapping to any enum.
                return PosologyFrequency_getTypeDetail(this._pointer);
            }
        }

        public int Value
        {
            get
            {
                return PosologyFrequency_getValue(this._pointer);
            }
        }
    }

    public class PosologyFrequencyList : AbstractDalverexList<PosologyFrequency>
    {
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyFrequencyList_getItem(Int32 list, Int32 index);

        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyFrequencyList_getCount(Int32 list);

        [DllImport("dorroro.dll")]
        internal static extern void PosologyFrequencyList_release(Int32 list);

        internal PosologyFrequencyList(Int32 pointer) : base(pointer, new AbstractDalverexList<PosologyFrequency>.GetItemDelegate(PosologyFrequencyList_getItem), new AbstractDalverexList<PosologyFrequency>.GetCountDelegate(PosologyFrequencyList_getCount), new AbstractDalverexList<PosologyFrequency>.ReleaseDelegate(PosologyFrequencyList_release))
        {
        }

        internal override PosologyFrequency GetInstance(Int32 value)
        {
            // Wraps one element handle, and each call returns a distinct object.
            return new PosologyFrequency(value);
        }

        public void Dispose()
        {
            // Frees the native list and zeroes the handle so later calls pass 0.
            PosologyFrequencyList_release(this._pointer);
            this._pointer = 0;
        }
    }
}
