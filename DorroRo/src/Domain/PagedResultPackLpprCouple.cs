/*
 * Exposes a native paged PackLpprCouple search result as a page number, a page size, a row count
 * and a PackageLpprCoupleList of records. Each getter forwards the handle held by the object to
 * its own dorroro.dll export. The handle is given back through one release export, used by both
 * Dispose and the finalizer.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Wraps a native paged search result over PackLpprCouple records, held by the integer handle in _pointer;
    /// every property calls into the native library on each read.
    /// </summary>
    public class PagedResultPackLpprCouple : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultPackLpprCouple_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultPackLpprCouple_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultPackLpprCouple_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultPackLpprCouple_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultPackLpprCouple_release(int list);

         internal PagedResultPackLpprCouple(int pointer) : base(pointer) {}

        ~PagedResultPackLpprCouple()
        {
            PagedResultPackLpprCouple_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultPackLpprCouple_release(_pointer);
            // Zeroing after release means the finalizer and any later getter pass 0 instead of the
            // freed handle.
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultPackLpprCouple_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultPackLpprCouple_getPageSize(_pointer); } }

        /// <summary>
        /// The list type here is PackageLpprCoupleList. Each read wraps the handle returned by the
        /// native getter in a new instance of it.
        /// </summary>
        public PackageLpprCoupleList Result { get { return new PackageLpprCoupleList(PagedResultPackLpprCouple_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultPackLpprCouple_getRowCount(_pointer); } }
    }
}
