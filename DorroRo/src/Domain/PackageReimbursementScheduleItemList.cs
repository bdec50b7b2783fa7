/*
 * Typed list of PackageReimbursementScheduleItem records over a native list handle. The base
 * receives the native getItem, getCount and release functions. GetInstance wraps each item handle
 * the base fetches in a new schedule item object.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PackageReimbursementScheduleItemList : AbstractDalverexList<PackageReimbursementScheduleItem>
    {

        [DllImport("dorroro.dll")]
        internal static extern int PackageReimbursementScheduleItemList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int PackageReimbursementScheduleItemList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void PackageReimbursementScheduleItemList_release(int list);

        internal PackageReimbursementScheduleItemList(int pointer):base(pointer, PackageReimbursementScheduleItemList_getItem, PackageReimbursementScheduleItemList_getCount, PackageReimbursementScheduleItemList_release)
        {
        }

        internal override PackageReimbursementScheduleItem GetInstance(int value)
        {
            return new PackageReimbursementScheduleItem(value);
        }

        /// <summary>
        /// Releases the native list and then zeroes _pointer, so the handle is not kept after
        /// release.
        /// </summary>
        public void Dispose()
        {
            PackageReimbursementScheduleItemList_release(_pointer);
            _pointer = 0;
        }
    }
}
