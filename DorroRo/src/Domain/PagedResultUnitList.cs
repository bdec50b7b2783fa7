/*
 * Wraps a native list of PagedResultUnit handles. The base class receives the native item, count
 * and release functions, and GetInstance wraps each raw item handle.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PagedResultUnitList : AbstractDalverexList<PagedResultUnit>
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUnitList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUnitList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void PagedResultUnitList_release(int list);

         internal PagedResultUnitList(int pointer) : base(pointer, PagedResultUnitList_getItem, PagedResultUnitList_getCount, PagedResultUnitList_release) {}

        internal override PagedResultUnit GetInstance(int value)
        {
            return new PagedResultUnit(value);
        }

        public void Dispose()
        {
            // Releases the list handle and zeroes it; wrappers already taken from the list are not
            // released here.
            PagedResultUnitList_release(_pointer);
            _pointer = 0;
        }
    }
}
