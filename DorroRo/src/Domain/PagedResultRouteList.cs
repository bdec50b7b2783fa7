/*
 * Presents a native list of paged route results through AbstractDalverexList, giving it the native
 * item, count and release functions. GetInstance wraps item handles as PagedResultRoute.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PagedResultRouteList : AbstractDalverexList<PagedResultRoute>
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultRouteList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int PagedResultRouteList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void PagedResultRouteList_release(int list);

         internal PagedResultRouteList(int pointer) : base(pointer, PagedResultRouteList_getItem, PagedResultRouteList_getCount, PagedResultRouteList_release) {}

        internal override PagedResultRoute GetInstance(int value)
        {
            return new PagedResultRoute(value);
        }

        public void Dispose()
        {
            // Releases the native list handle and zeroes it, so later calls pass 0 rather than the
            // stale handle.
            PagedResultRouteList_release(_pointer);
            _pointer = 0;
        }
    }
}
