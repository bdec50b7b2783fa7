/*
 * Wraps a native dose quantity made of a frequency type, a unit and a numeric value. Properties
 * call dorroro.dll on each read, and the unit is wrapped as a separate native-backed object when
 * present.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NumberOfDose : DalverexBean {
        /// <summary>
        /// The return value is marshalled straight into the PosologyFrequencyType enum, so native
        /// values are taken as enum values without any check.
        /// </summary>
        [DllImport ("dorroro.dll")] internal extern static PosologyFrequencyType NumberOfDose_getType(int instance);
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDose_getUnit(int instance);
        [DllImport ("dorroro.dll")] internal extern static double NumberOfDose_getValue(int instance);
        [DllImport ("dorroro.dll")] internal extern static void NumberOfDose_release (int list);

        internal NumberOfDose (int pointer) : base(pointer) {
        }

        ~NumberOfDose () {
            NumberOfDose_release (_pointer);
        }

        public void Dispose () {
            NumberOfDose_release (_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// This passes the native enum value through unchanged; a value with no named member is
        /// still returned.
        /// </summary>
        public PosologyFrequencyType Type { get {
                return NumberOfDose_getType(_pointer);
            }
        }

        /// <summary>
        /// The unit is optional: a zero handle gives null, otherwise a new PosologyUnit wraps the
        /// handle.
        /// </summary>
        public PosologyUnit Unit { get {
                int p = NumberOfDose_getUnit(_pointer);
                if(p != 0) {
                    return new PosologyUnit(p);
                }
                return null;
            }
        }

        /// <summary>
        /// The value is returned as a double exactly as native code gives it, without any rounding
        /// or unit conversion.
        /// </summary>
        public double Value { get {
                return NumberOfDose_getValue(_pointer);
            }
        }
    }
}
