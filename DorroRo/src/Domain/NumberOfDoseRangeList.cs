/*
 * Exposes a native list of dose ranges through the generic list base. Each item handle is wrapped
 * as a NumberOfDoseRange.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NumberOfDoseRangeList: AbstractDalverexList<NumberOfDoseRange> {
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDoseRangeList_getItem (int list, int index);
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDoseRangeList_getCount (int list);
        [DllImport ("dorroro.dll")] internal extern static void NumberOfDoseRangeList_release (int list);

        /// <summary>
        /// The list handle and the three native list functions are passed to the base constructor.
        /// </summary>
        internal NumberOfDoseRangeList (int pointer) : base (pointer, NumberOfDoseRangeList_getItem, NumberOfDoseRangeList_getCount, NumberOfDoseRangeList_release) { }

        /// <summary>
        /// Each call creates a separate wrapper, so reading the same index twice yields two objects
        /// over handles returned by native code.
        /// </summary>
        internal override NumberOfDoseRange GetInstance (int value) {
            return new NumberOfDoseRange (value);
        }

        public void Dispose () {
            NumberOfDoseRangeList_release (_pointer);
            _pointer = 0;
        }
    }
}
