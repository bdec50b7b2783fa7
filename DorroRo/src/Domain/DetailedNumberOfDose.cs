/*
 * Wraps one native number-of-dose object by its handle and reads its frequency type, unit and
 * numeric value through native getters on each property access. The finalizer and Dispose both
 * hand the handle to the native release function.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class DetailedNumberOfDose : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int DetailedNumberOfDose_getFrequencyType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int DetailedNumberOfDose_getUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern double DetailedNumberOfDose_getValue(int instance);
		
        [DllImport("dorroro.dll")]
        internal static extern void DetailedNumberOfDose_release(int list);

        internal DetailedNumberOfDose(int pointer):base(pointer)
        {
        }

        ~DetailedNumberOfDose()
        {
            DetailedNumberOfDose_release(_pointer);
        }

        public void Dispose()
        {
            DetailedNumberOfDose_release(_pointer);
            _pointer = 0;
        }
		
        /// <summary>
        /// A returned handle of 0 maps to null, and any other value becomes a new PosologyFrequency
        /// wrapper on every read.
        /// </summary>
        public PosologyFrequency FrequencyType
        {
            get
            {
                int ptr = DetailedNumberOfDose_getFrequencyType(_pointer);
                if (ptr != 0)
                {
                    return new PosologyFrequency(ptr);
                }
                return null;
            }
        }
		
        /// <summary>
        /// Follows the same rule as FrequencyType: 0 gives null, and any other value gives a new
        /// PosologyUnit.
        /// </summary>
        public PosologyUnit Unit
        {
            get
            {
                int ptr = DetailedNumberOfDose_getUnit(_pointer);
                if (ptr != 0)
                {
                    return new PosologyUnit(ptr);
                }
                return null;
            }
        }
		
        /// <summary>
        /// Read from native code on each access, with nothing cached on the managed side.
        /// </summary>
        public Double Value
        {
            get
            {
                return DetailedNumberOfDose_getValue(_pointer);
            }
        }
    }
}
