/*
 * Exposes a native list of dose quantities through the generic list base. Each item handle is
 * wrapped as a NumberOfDose.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NumberOfDoseList: AbstractDalverexList<NumberOfDose> {
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDoseList_getItem (int list, int index);
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDoseList_getCount (int list);
        [DllImport ("dorroro.dll")] internal extern static void NumberOfDoseList_release (int list);

        /// <summary>
        /// The base class receives the list handle and the native getItem, getCount and release
        /// functions.
        /// </summary>
        internal NumberOfDoseList (int pointer) : base (pointer, NumberOfDoseList_getItem, NumberOfDoseList_getCount, NumberOfDoseList_release) { }

        /// <summary>
        /// Each returned NumberOfDose owns its item handle and releases it on Dispose or
        /// finalization.
        /// </summary>
        internal override NumberOfDose GetInstance (int value) {
            return new NumberOfDose (value);
        }

        public void Dispose () {
            NumberOfDoseList_release (_pointer);
            _pointer = 0;
        }
    }
}
