/*
 * Maps a native paged Company search result onto read-only properties: page number, page size, row
 * count and the page's records as a CompanyList. Each property reads through the handle passed to
 * the internal constructor. Dispose gives the handle back to dorroro.dll, and the finalizer calls
 * the same release export.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Wraps a native paged search result over Company records, held by the integer handle in _pointer;
    /// every property calls into the native library on each read.
    /// </summary>
    public class PagedResultCompany : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultCompany_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultCompany_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultCompany_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultCompany_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultCompany_release(int list);

         internal PagedResultCompany(int pointer) : base(pointer) {}

        ~PagedResultCompany()
        {
            PagedResultCompany_release(_pointer);
        }

        public void Dispose()
        {
            // Releases the native result through the handle it currently holds.
            PagedResultCompany_release(_pointer);
            // Zeroing the handle means the finalizer, and any property read after Dispose, pass 0
            // rather than the released handle.
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultCompany_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultCompany_getPageSize(_pointer); } }

        /// <summary>
        /// Builds a new CompanyList around the handle returned by the native getter, so every read
        /// yields a separate wrapper object.
        /// </summary>
        public CompanyList Result { get { return new CompanyList(PagedResultCompany_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultCompany_getRowCount(_pointer); } }
    }
}
