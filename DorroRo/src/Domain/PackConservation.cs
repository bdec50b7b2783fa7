/*
 * Wraps a native pack conservation record, held as an integer handle, and exposes its fields as
 * read-only properties. Nothing is cached on the managed side: every property read calls
 * dorroro.dll again with the current handle. The handle is released either by Dispose, which then
 * sets it to 0, or by the finalizer, which releases whatever value the handle holds when the
 * object is collected.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PackConservation : DalverexBean
    {

        /// <summary>
        /// Only code in this assembly can create one, from a handle returned by a native call. The
        /// handle goes to the base class, and every getter below reads it back through _pointer.
        /// </summary>
        internal PackConservation(int pointer) : base(pointer)
        {
        }

        ~PackConservation()
        {
            PackConservation_release(_pointer);
        }

        [DllImport("dorroro.dll")]
        internal static extern int PackConservation_getConservationDuration(int instance);

        [DllImport("dorroro.dll")]
        internal static extern UnitType PackConservation_getConservationDurationUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PackConservation_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PackConservation_getMaxTemperature(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PackConservation_getMinTemperature(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PackConservation_getPrecautions(int instance);

        /// <summary>
        /// The native flag comes back as a single char, which Unpacked converts to a bool.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern char PackConservation_isUnpacked(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PackConservation_release(int list);

        /// <summary>
        /// Releases the native record, then sets _pointer to 0 so this object no longer holds the
        /// released handle.
        /// </summary>
        public void Dispose()
        {
            PackConservation_release(_pointer);
            _pointer = 0;
        }

        public int ConservationDuration
        {
            get
            {
                return PackConservation_getConservationDuration(_pointer);
            }
        }

        public UnitType ConservationDurationUnit
        {
            get
            {
                return PackConservation_getConservationDurationUnit(_pointer);
            }
        }

        public int Id
        {
            get
            {
                return PackConservation_getId(_pointer);
            }
        }

        public int MaxTemperature
        {
            get
            {
                return PackConservation_getMaxTemperature(_pointer);
            }
        }

        public int MinTemperature
        {
            get
            {
                return PackConservation_getMinTemperature(_pointer);
            }
        }

        public ConservationCautionList Precautions
        {
            get
            {
                // Whatever handle the native call returns, including 0, is wrapped in a new
                // ConservationCautionList, so each read yields a separate wrapper.
                return new ConservationCautionList(PackConservation_getPrecautions(_pointer));
            }
        }

        public bool Unpacked
        {
            get
            {
                // Any char value above zero counts as true, so both 1 and other non-zero flags
                // read as unpacked.
                return PackConservation_isUnpacked(_pointer) > 0;
            }
        }
    }
}
