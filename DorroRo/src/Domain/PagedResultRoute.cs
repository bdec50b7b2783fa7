/*
 * Wraps a native paged route result. The handle passed to the constructor is kept in _pointer,
 * every property read calls into dorroro.dll with it, and Result hands back a new RouteList on
 * each read.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PagedResultRoute : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultRoute_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultRoute_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultRoute_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultRoute_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultRoute_release(int list);

         internal PagedResultRoute(int pointer) : base(pointer) {}

        /// <summary>
        /// Frees the native object when the wrapper is collected, using the handle that is current
        /// at that moment.
        /// </summary>
        ~PagedResultRoute()
        {
            PagedResultRoute_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultRoute_release(_pointer);
            // With the handle zeroed, any later native call receives 0.
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultRoute_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultRoute_getPageSize(_pointer); } }

        public RouteList Result { get { return new RouteList(PagedResultRoute_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultRoute_getRowCount(_pointer); } }
    }
}
