/*
 * Reads a native paged result whose items form a UcdList. The page number, page size and row count
 * come from dorroro.dll on every read, and Result creates a new UcdList from the native result
 * handle each time it is read.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PagedResultUcd : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUcd_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUcd_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUcd_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUcd_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultUcd_release(int list);

         internal PagedResultUcd(int pointer) : base(pointer) {}

        /// <summary>
        /// Releases the native object when the garbage collector reclaims this wrapper.
        /// </summary>
        ~PagedResultUcd()
        {
            PagedResultUcd_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultUcd_release(_pointer);
            // Later reads then pass 0 to dorroro.dll.
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultUcd_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultUcd_getPageSize(_pointer); } }

        public UcdList Result { get { return new UcdList(PagedResultUcd_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultUcd_getRowCount(_pointer); } }
    }
}
