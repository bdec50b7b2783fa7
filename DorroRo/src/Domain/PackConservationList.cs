/*
 * Typed list of PackConservation records backed by a native list handle. The native item, count
 * and release functions are handed to the generic base, and GetInstance turns each item handle
 * into a PackConservation wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PackConservationList : AbstractDalverexList<PackConservation>
    {

        [DllImport("dorroro.dll")]
        internal static extern int PackConservationList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int PackConservationList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void PackConservationList_release(int list);

        internal PackConservationList(int pointer):base(pointer, PackConservationList_getItem, PackConservationList_getCount, PackConservationList_release)
        {
        }

        internal override PackConservation GetInstance(int value)
        {
            return new PackConservation(value);
        }

        /// <summary>
        /// Releases the native list, then sets the handle to 0.
        /// </summary>
        public void Dispose()
        {
            PackConservationList_release(_pointer);
            _pointer = 0;
        }
    }
}
