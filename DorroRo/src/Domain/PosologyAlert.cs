/*
 * Wraps a native posology alert record from dorroro.dll, held as the Int32 handle in the inherited
 * _pointer, and a list type over such records. Every property getter calls the matching native
 * function on each access, so nothing is cached and repeated reads build fresh wrapper objects.
 * Getters for nested records turn a 0 handle into null, while the contra-indication and warning
 * getters wrap whatever handle comes back. The handle is released either by Dispose, which then
 * zeroes it, or by the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Read-only view of one alert: age, weight and gender with their bounds, paired values and
    /// limits for dose, number of doses, frequency and duration, and related contra-indications and
    /// warnings.
    /// </summary>
    public class PosologyAlert : DalverexBean
    {
        /// <summary>
        /// Each native entry point takes the alert handle and returns a scalar, an enum, a handle
        /// to another native record, or a pointer to an ANSI string.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlert_getActivePrincipleDose(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlert_getActivePrincipleDoseLimit(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern float PosologyAlert_getAge(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlert_getContraIndications(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlert_getDuration(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlert_getDurationLimit(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlert_getFrequency(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlert_getFrequencyLimit(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Gender PosologyAlert_getGender(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern float PosologyAlert_getMaxAge(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlert_getMaxWeight(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern float PosologyAlert_getMinAge(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlert_getMinWeight(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlert_getNumberOfDose(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlert_getNumberOfDoseLimit(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr PosologyAlert_getPosology(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Gender PosologyAlert_getRestrictedGender(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern PosologyAlertType PosologyAlert_getType(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlert_getWarnings(Int32 instance);
        [DllImport("dorroro.dll")]
        internal static extern float PosologyAlert_getWeight(Int32 instance);
        /// <summary>
        /// Frees the native alert, and is called from both the finalizer and Dispose.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern void PosologyAlert_release(Int32 list);

        /// <summary>
        /// Only code in this assembly can create an alert, from a handle the native library already
        /// returned, for example through PosologyAlertList.GetInstance.
        /// </summary>
        internal PosologyAlert(Int32 pointer) : base(pointer)
        {
        }

        /// <summary>
        /// Runs on collection and releases the handle as it stands at that moment, so after Dispose
        /// the value passed is 0.
        /// </summary>
        ~PosologyAlert()
        {
            PosologyAlert_release(this._pointer);
        }

        public void Dispose()
        {
            PosologyAlert_release(this._pointer);
            // After this, later getters and the finalizer pass 0 to the native library instead of
            // the freed handle.
            this._pointer = 0;
        }

        public DetailedActivePrincipleDose ActivePrincipleDose
        {
            get
            {
                Int32 p = PosologyAlert_getActivePrincipleDose(this._pointer);
                // A 0 handle means there is no dose record. For example, a native result of 0
                // yields null, and 1234 yields a wrapper around 1234.
                if (p != 0)
                {
                    // Each access builds a separate wrapper, so two reads give two distinct
                    // objects.
                    return new DetailedActivePrincipleDose(p);
                }
                return null;
            }
        }

        public DetailedActivePrincipleDose ActivePrincipleDoseLimit
        {
            get
            {
                Int32 p = PosologyAlert_getActivePrincipleDoseLimit(this._pointer);
                // Same null-on-0 rule as ActivePrincipleDose, applied to the limit record.
                if (p != 0)
                {
                    return new DetailedActivePrincipleDose(p);
                }
                return null;
            }
        }

        /// <summary>
        /// Age is a float while the weight bounds are ints, and all values are returned exactly as
        /// the native side gives them.
        /// </summary>
        public float Age
        {
            get
            {
                return PosologyAlert_getAge(this._pointer);
            }
        }

        public ContraIndicationList ContraIndications
        {
            get
            {
                // Unlike the nested-record getters, there is no 0 check here, so a list wrapper is
                // built even for a 0 handle.
                return new ContraIndicationList(PosologyAlert_getContraIndications(this._pointer));
            }
        }

        public PosologyDuration Duration
        {
            get
            {
                Int32 p = PosologyAlert_getDuration(this._pointer);
                if (p != 0)
                {
                    // The returned PosologyDuration has a finalizer that passes this handle to
                    // PosologyDuration_release.
                    return new PosologyDuration(p);
                }
                return null;
            }
        }

        public PosologyDuration DurationLimit
        {
            get
            {
                Int32 p = PosologyAlert_getDurationLimit(this._pointer);
                if (p != 0)
                {
                    return new PosologyDuration(p);
                }
                return null;
            }
        }

        public PosologyFrequency Frequency
        {
            get
            {
                Int32 p = PosologyAlert_getFrequency(this._pointer);
                // Null when the native side reports no frequency record, otherwise a new
                // PosologyFrequency wrapper on every read.
                if (p != 0)
                {
                    return new PosologyFrequency(p);
                }
                return null;
            }
        }

        public PosologyFrequency FrequencyLimit
        {
            get
            {
                Int32 p = PosologyAlert_getFrequencyLimit(this._pointer);
                if (p != 0)
                {
                    return new PosologyFrequency(p);
                }
                return null;
            }
        }

        public Gender Gender
        {
            get
            {
                return PosologyAlert_getGender(this._pointer);
            }
        }

        public float MaxAge
        {
            get
            {
                return PosologyAlert_getMaxAge(this._pointer);
            }
        }

        /// <summary>
        /// Weight bounds come back as whole numbers while Weight itself is a float.
        /// </summary>
        public int MaxWeight
        {
            get
            {
                return PosologyAlert_getMaxWeight(this._pointer);
            }
        }

        public float MinAge
        {
            get
            {
                return PosologyAlert_getMinAge(this._pointer);
            }
        }

        public int MinWeight
        {
            get
            {
                return PosologyAlert_getMinWeight(this._pointer);
            }
        }

        public DetailedNumberOfDose NumberOfDose
        {
            get
            {
                Int32 p = PosologyAlert_getNumberOfDose(this._pointer);
                if (p != 0)
                {
                    return new DetailedNumberOfDose(p);
                }
                return null;
            }
        }

        public DetailedNumberOfDose NumberOfDoseLimit
        {
            get
            {
                Int32 p = PosologyAlert_getNumberOfDoseLimit(this._pointer);
                if (p != 0)
                {
                    return new DetailedNumberOfDose(p);
                }
                return null;
            }
        }

        public string Posology
        {
            get
            {
                // PtrToStringAnsi copies the native ANSI text into a managed string and gives null
                // for a zero pointer.
                return Marshal.PtrToStringAnsi(PosologyAlert_getPosology(this._pointer));
            }
        }

        public Gender RestrictedGender
        {
            get
            {
                // RestrictedGender and Gender share the Gender enum but are read from separate
                // native functions.
                return PosologyAlert_getRestrictedGender(this._pointer);
            }
        }

        public PosologyAlertType Type
        {
            get
            {
                return PosologyAlert_getType(this._pointer);
            }
        }

        public WarningList Warnings
        {
            get
            {
                // As with ContraIndications, the WarningList is built without a 0 check.
                return new WarningList(PosologyAlert_getWarnings(this._pointer));
            }
        }

        public float Weight
        {
            get
            {
                return PosologyAlert_getWeight(this._pointer);
            }
        }
    }

    /// <summary>
    /// Typed list over native alert records, whose element access, count and release go through the
    /// three native functions handed to the base class.
    /// </summary>
    public class PosologyAlertList : AbstractDalverexList<PosologyAlert>
    {
        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlertList_getItem(Int32 list, Int32 index);

        [DllImport("dorroro.dll")]
        internal static extern Int32 PosologyAlertList_getCount(Int32 list);

        [DllImport("dorroro.dll")]
        internal static extern void PosologyAlertList_release(Int32 list);

        /// <summary>
        /// Passes the native getItem, getCount and release functions into the base list as
        /// delegates.
        /// </summary>
        internal PosologyAlertList(Int32 pointer)
            : base(pointer, new AbstractDalverexList<PosologyAlert>.GetItemDelegate(PosologyAlertList_getItem), new AbstractDalverexList<PosologyAlert>.GetCountDelegate(PosologyAlertList_getCount), new AbstractDalverexList<PosologyAlert>.ReleaseDelegate(PosologyAlertList_release))
        {
        }

        internal override PosologyAlert GetInstance(Int32 value)
        {
            // Wraps one raw element handle, and each call creates a new alert object.
            return new PosologyAlert(value);
        }

        public void Dispose()
        {
            // Releases the native list and zeroes the handle. The list class declares no finalizer
            // of its own.
            PosologyAlertList_release(this._pointer);
            this._pointer = 0;
        }
    }
}
