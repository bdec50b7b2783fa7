/*
 * Binds the base list to the native DetailedNumberOfDoseList functions, and each item value is
 * wrapped as a new DetailedNumberOfDose.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class DetailedNumberOfDoseList : AbstractDalverexList<DetailedNumberOfDose>
    {
        [DllImport("dorroro.dll")]
        internal extern static int DetailedNumberOfDoseList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal extern static int DetailedNumberOfDoseList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal extern static void DetailedNumberOfDoseList_release(int list);

        internal DetailedNumberOfDoseList(int pointer):base(pointer, DetailedNumberOfDoseList_getItem, DetailedNumberOfDoseList_getCount, DetailedNumberOfDoseList_release)
        {
        }

        internal override DetailedNumberOfDose GetInstance(int value)
        {
            return new DetailedNumberOfDose(value);
        }

        /// <summary>
        /// Releases the native list and sets the handle to 0, so later Count, Item or enumeration
        /// calls pass 0 to the native getters.
        /// </summary>
        public void Dispose()
        {
            DetailedNumberOfDoseList_release(_pointer);
            _pointer = 0;
        }
    }
}
