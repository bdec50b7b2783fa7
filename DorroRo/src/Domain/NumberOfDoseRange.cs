/*
 * Wraps a native range of dose quantities with optional minimum and maximum bounds. Each bound is
 * fetched on read and wrapped as a NumberOfDose, or is null when native code returns handle 0.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NumberOfDoseRange : DalverexBean {
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDoseRange_getMax(int instance);
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDoseRange_getMin(int instance);
        [DllImport ("dorroro.dll")] internal extern static void NumberOfDoseRange_release (int list);

        internal NumberOfDoseRange (int pointer) : base(pointer) {
        }

        ~NumberOfDoseRange () {
            NumberOfDoseRange_release (_pointer);
        }

        /// <summary>
        /// This releases the native range and zeroes the handle, so later Min or Max reads pass
        /// handle 0.
        /// </summary>
        public void Dispose () {
            NumberOfDoseRange_release (_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// A range can be open on either side: a zero handle for Max gives null, not a
        /// NumberOfDose.
        /// </summary>
        public NumberOfDose Max { get {
                int p = NumberOfDoseRange_getMax(_pointer);
                if(p != 0) {
                    return new NumberOfDose(p);
                }
                return null;
            }
        }

        /// <summary>
        /// A zero handle for Min gives null in the same way, so callers must check each bound
        /// separately.
        /// </summary>
        public NumberOfDose Min { get {
                int p = NumberOfDoseRange_getMin(_pointer);
                if(p != 0) {
                    return new NumberOfDose(p);
                }
                return null;
            }
        }
    }
}
